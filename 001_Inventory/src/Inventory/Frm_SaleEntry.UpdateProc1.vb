' Saves edits to an existing sale bill in one transaction on ConCommit. It flags the old TrnSale
' row with IsEditDel 'E', inserts a new header row, and adjusts the SaleBal and PurBal ledger
' balances. It then replaces the TrnSaleL lines, relinks equipment rows and work-order pending
' quantities, and rewrites the TrnLedger postings through Insert_TrnLed. Master-code lookups run
' on the separate connection cn, so they are outside the transaction. On success it commits and
' clears the form; on an exception it rolls back, and Finally disposes the command and transaction
' and closes ConCommit.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    Public Sub updateproc1()

        Dim limit, CdSalHead, CdLed As Integer
        Dim bldt As String, BillTyp As String, Taxtype As String

        ' These defaults stay in place when no combo text matches below. An unknown bill type or
        ' register type is then written as an empty code.
        Taxtype = "" : BillTyp = "" : CdLed = 0 : limit = 0

        Dim Ord, CashBk, Regiter As String : CashBk = "NULL" : Ord = "" : Regiter = ""

        Dim Icount, Rsp As Integer
        Dim cdComi As Integer
        Dim ItemRate() As Double, ItemVatAmt() As Double, RegNo As Integer
        Dim Tcs, i As Integer
        Dim ItmCd As String, EQPDetailCode As String, Itmsplit() As String

        If ConCommit.State = ConnectionState.Closed Then
            ConCommit.Open()
        End If
        ' The transaction starts before the Try, so the Catch and Finally blocks can always reach
        ' Trans. Only commands run through CmdCommit join it; the lookups on cn are separate.
        Trans = ConCommit.BeginTransaction()
        Dim Wt As Double, Wtg As Double


        With CmdCommit

            .Transaction = Trans
            Try
                ' The VB6 compatibility Format turns the picker text into a day, abbreviated month
                ' and year string, and that string is what goes into InvDT.
                bldt = Support.Format(dtpbilldt.Text, "dd/mmm/yyyy")

                If chkimtoimvat.Checked = True Then
                    Taxtype = "1"
                Else
                    Taxtype = "0"
                End If

                ' The four known bill types map to single-letter codes stored in PTyp. Any other
                ' text leaves BillTyp empty.
                If cmbbilltype.Text = "TAX" Then
                    BillTyp = "T"
                ElseIf cmbbilltype.Text = "RETAIL" Then
                    BillTyp = "R"
                ElseIf cmbbilltype.Text = "CST" Then
                    BillTyp = "C"
                ElseIf cmbbilltype.Text = "LABOUR" Then
                    BillTyp = "L"
                End If
                If cmbtype.Text = "CREDIT" Then
                    Regiter = "R"
                ElseIf cmbtype.Text = "CASH" Then
                    Regiter = "C"
                End If
                ' For credit bills, CshBk receives the literal text NULL as a parameter value.
                ' Only cash bills store the chosen cash book name.
                If cmbtype.Text = "CREDIT" Then
                    CashBk = "NULL"
                ElseIf cmbtype.Text = "CASH" Then
                    CashBk = cbcashbook.Text
                End If

                ' Every entry type other than "Work Order" is stored as D. Only W later triggers
                ' the pending-quantity update on TrnWorkOrderL.
                If cmbEntryType.Text = "Work Order" Then
                    Ord = "W"
                Else
                    Ord = "D"
                End If

                ' An empty party name skips the lookup and leaves CdLed at 0. CdLed is later
                ' passed to Insert_TrnLed.
                If GridtxtPartyNm.TextBox1.Text = "" Then
                Else
                    cmd = New SqlCommand("select cdled from mstledger where lednme=@LedNme", cn)
                    cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        CdLed = dr.GetInt64(0)
                    End If
                    cn.Close()
                End If
                If chkinttran.Checked = True Then
                    Tcs = "1"
                Else
                    Tcs = "0"
                End If

                ' A blank commodity stores 0. If a name has no match in mstgen, cdComi also stays
                ' 0.
                If cmbcomd.Text = "" Then
                    cdComi = 0
                Else
                    cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @Name Order by Mstid ", cn)
                    cmd.Parameters.AddWithValue("@Name", cmbcomd.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        cdComi = dr.GetInt32(0)

                    End If
                    cn.Close()
                End If


                ' This reads the sale-head ledger's code and current SaleBal. If no ledger
                ' matches, CdSalHead and Wtg stay 0.
                sql = "SELECT MstLedger.CdLed,SaleBal FROM MstLedger Where MstLedger.LedNme=@LedNme"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@LedNme", GridtxtSalHead.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    CdSalHead = dr.GetInt64(0)
                    Wtg = NullNum(dr(1))
                End If
                cn.Close()
                ' finalamt is taken off here and the new net amount is added after the insert. The
                ' balance therefore moves by the difference. Example: SaleBal 5000, finalamt 1200,
                ' net 1500 gives 5000 - 1200 + 1500 = 5300.
                Wtg -= finalamt

                ' The party ledger is looked up again, this time for its code (into codeled) and
                ' its PurBal. PurBal gets the same subtract-then-add adjustment as SaleBal.
                sql = "select CdLed,PurBal from MstLedger where ledNme=@LedNme "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    codeled = dr.GetInt64(0)
                    Wt = NullNum(dr(1))
                End If
                cn.Close()
                Wt -= finalamt
                ' Val returns 0 for blank or non-numeric text, so the JV check runs only when a
                ' passing amount is entered and it differs from the net amount.
                If Val(txtPassingAmt.Text) <> 0 Then
                    If Val(txtnetamt.Text) <> Val(txtPassingAmt.Text) Then

                        sql = "SELECT MstLedger.CdLed FROM MstLedger where MstLedger.LedNme=@LedNme"
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@LedNme", gridtxtJVAc.TextBox1.Text)
                        cn.Open()
                        dr = cmd.ExecuteReader
                        ' Both module-level codes CdCredit and CdDebit get the JV ledger's code.
                        If dr.Read Then
                            CdCredit = dr.GetInt64(0)
                            CdDebit = dr.GetInt64(0)
                        Else
                            MsgBox("Please Enter Valid JV Account !!", MsgBoxStyle.OkOnly, MsgTitle)
                            cn.Close()
                            gridtxtJVAc.Focus()
                            ' Exit Sub inside the Try still runs the Finally block, which closes
                            ' ConCommit and disposes Trans. Nothing has been executed through
                            ' CmdCommit yet at this point.
                            Exit Sub
                        End If
                        cn.Close()

                    End If
                End If
                sql = "select MstId from mstgen where MStName = 'REGCOLOUM' and name = @Name"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@Name", GridtxtRegCol.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    RegNo = dr.GetInt32(0)
                End If
                cn.Close()
                Dim dept As Integer = 0
                cmd = New SqlCommand("select MstId from mstgen where mstname='DEPARTMENT' and name = @Name", cn)
                cmd.Parameters.AddWithValue("@Name", gridtxtDepartment.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                ' If several departments share the name, the last row read wins. With no match,
                ' dept stays 0.
                Do While dr.Read
                    dept = dr.GetInt32(0)
                Loop
                cn.Close()

                ' ReDim gives indices 0 to 20. Only the first 14 slots are written to the Tp/Ta
                ' columns.
                ReDim ItemRate(20)
                ReDim ItemVatAmt(20)
                Dim slot, pIdx As Integer
                slot = 0
                i = 1

                Do While (i <= 14)

                    ItemRate(slot) = 0
                    ItemVatAmt(slot) = 0
                    slot = slot + 1
                    i = i + 1
                Loop

                ' Column 7 of each MSF1 row holds a 1-based tax slot, and its rate and tax amount
                ' go into that slot. Example: a row with slot 3, rate 5 and amount 40 fills index
                ' 2, which becomes Tp3 = 5 and Ta3 = 40. A slot outside 1 to 21 throws, and the
                ' Catch then rolls everything back.
                For i = 1 To MSF1.Rows() - 1
                    slot = MSF1.TextMatrix(i, 7)
                    ItemRate(slot - 1) = MSF1.TextMatrix(i, 3)
                    ItemVatAmt(slot - 1) = MSF1.TextMatrix(i, 4)
                Next

                With CmdCommit
                    .Parameters.Clear()
                    ' The existing row is not deleted. It is marked as edited, with the user, host
                    ' and server time, and a new header row is inserted after it.
                    .CommandText = "update TrnSale set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where Entno=@EntNo"
                    .Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                    .Parameters.AddWithValue("@DelHost", host1.ToString)
                    .Parameters.AddWithValue("@EntNo", CdNo.ToString)
                    .Connection = ConCommit
                    limit = .ExecuteNonQuery()
                    ' When EnggOff is 0, every equipment row linked to this sale is unlinked
                    ' first. The line loop relinks only the rows still listed in the grid.
                    If EnggOff = 0 Then
                        .Parameters.Clear()
                        .CommandText = "Update TrnEQP Set cdSale ='' Where cdSale=@EntNo"
                        .Parameters.AddWithValue("@EntNo", CdNo.ToString)
                        .Connection = ConCommit
                        .ExecuteNonQuery()
                    End If
                End With

                ' txtcode.Text, read just after this call, becomes EntNo of the new header and
                ' line rows and the CdSale of relinked equipment.
                codegenerate()

                ' The order must match the column list below position by position: 25 header
                ' fields, 28 rate/amount pairs and 5 trailing fields give 58 parameters. txtamt
                ' goes to NtWt, and txtnetamt goes to Ta15.
                Dim SaleValues() As Object = {txtcode.Text, txtbillno.Text, bldt, Saletype, Ord, _
                    txtchallanno.Text, Taxtype, Convert.ToString(Tcs), _
                    txtorderno.Text, txttrans.Text, txtlrno.Text, _
                    Convert.ToString(cdComi), BillTyp, Regiter, CdSalHead.ToString, codeled, _
                    GridtxtPartyNm.TextBox1.Text, txtadd1.Text, txtbook.Text, CashBk, _
                    txtother1.Text, txtother2.Text, RegNo.ToString, txtamt.Text, txtassval.Text, _
                    ItemRate(0).ToString, ItemVatAmt(0).ToString, _
                    ItemRate(1).ToString, ItemVatAmt(1).ToString, _
                    ItemRate(2).ToString, ItemVatAmt(2).ToString, _
                    ItemRate(3).ToString, ItemVatAmt(3).ToString, _
                    ItemRate(4).ToString, ItemVatAmt(4).ToString, _
                    ItemRate(5).ToString, ItemVatAmt(5).ToString, _
                    ItemRate(6).ToString, ItemVatAmt(6).ToString, _
                    ItemRate(7).ToString, ItemVatAmt(7).ToString, _
                    ItemRate(8).ToString, ItemVatAmt(8).ToString, _
                    ItemRate(9).ToString, ItemVatAmt(9).ToString, _
                    ItemRate(10).ToString, ItemVatAmt(10).ToString, _
                    ItemRate(11).ToString, ItemVatAmt(11).ToString, _
                    ItemRate(12).ToString, ItemVatAmt(12).ToString, _
                    ItemRate(13).ToString, ItemVatAmt(13).ToString, _
                    txtnetamt.Text, txtrndoff.Text, UserCode.ToString, host1, txtrmk.Text}

                sql = "insert into TrnSale(EntNo,InvNo,InvDT,cbSalTyp,OrderType,ChnNo,ItoI,IntTrans," & _
                                                "OrderNo,Trans,LrNo,CdComi,PTyp,CCtyp,SalHead,CdLed,PartyNm," & _
                                                "Add1,Book,CshBk,Oth1,Oth2,RegCol,NtWt,Assval,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3," & _
                                                "Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11," & _
                                                "Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,RndOff,CdUser,Hostid,Remk,SalTyp,IntAmt,DisAmt,CusAmt,IsEditDel,CdDept) Values("
                .Parameters.Clear()
                ' Each value becomes a numbered parameter @p0, @p1 and so on. A Nothing value is
                ' replaced with an empty string, so no parameter is sent without a value.
                For pIdx = 0 To SaleValues.Length - 1
                    sql &= "@p" & pIdx & ","
                    .Parameters.AddWithValue("@p" & pIdx, If(SaleValues(pIdx), ""))
                Next
                ' These six literals fill SalTyp, IntAmt, DisAmt, CusAmt, IsEditDel and CdDept.
                ' With the 58 parameters that makes 64 values, one for each of the 64 columns.
                sql &= "'Sale',0,0,0,'C',@CdDept)"
                .Parameters.AddWithValue("@CdDept", dept)

                .CommandText = sql
                .Connection = ConCommit
                limit = CmdCommit.ExecuteNonQuery()
                ' Option Strict is off, so the text is converted to a number before it is added.
                ' Text that cannot be converted throws and rolls back the whole update.
                Wtg += txtnetamt.Text
                Wt += txtnetamt.Text
                sql = "Update MstLedger set SaleBal=@Bal where CdLed=@CdLed"
                CmdCommit.Parameters.Clear()
                CmdCommit.CommandText = sql
                CmdCommit.Parameters.AddWithValue("@Bal", Wtg.ToString)
                CmdCommit.Parameters.AddWithValue("@CdLed", CdSalHead.ToString)
                CmdCommit.Connection = ConCommit
                v = CmdCommit.ExecuteNonQuery()

                sql = "Update MstLedger set PurBal=@Bal where CdLed=@CdLed"
                CmdCommit.Parameters.Clear()
                CmdCommit.CommandText = sql
                CmdCommit.Parameters.AddWithValue("@Bal", Wt.ToString)
                CmdCommit.Parameters.AddWithValue("@CdLed", codeled.ToString)
                CmdCommit.Connection = ConCommit

                v = CmdCommit.ExecuteNonQuery()
                ' All old lines of the entry are removed, and every non-empty grid row is inserted
                ' fresh below. Line rows are therefore never updated in place.
                sql = "delete from TrnSaleL where EntNo=@EntNo"
                CmdCommit.Parameters.Clear()
                CmdCommit.CommandText = sql
                CmdCommit.Parameters.AddWithValue("@EntNo", CdNo.ToString)
                CmdCommit.Connection = ConCommit
                limit = CmdCommit.ExecuteNonQuery()
                For i = 1 To MSF.Rows() - 1

                    ' A blank unit name stores 0. When a lookup finds no match, Icount keeps its
                    ' value from the previous row, and the same holds for Rsp below.
                    If MSF.TextMatrix(i, 8) = "" Then
                        Icount = 0
                    Else
                        cmd = New SqlCommand("select mstid from mstgen where MStName = 'UNIT' and name = @Name", cn)
                        cmd.Parameters.AddWithValue("@Name", MSF.TextMatrix(i, 8))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        If dr.Read Then
                            Icount = dr.GetInt32(0)
                        End If
                        cn.Close()
                    End If
                    If MSF.TextMatrix(i, 14) = "" Then
                        Rsp = 0
                    Else
                        cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMPANY NAME' and name = @Name", cn)
                        cmd.Parameters.AddWithValue("@Name", MSF.TextMatrix(i, 14))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        If dr.Read Then
                            Rsp = dr.GetValue(0)
                        End If
                        cn.Close()
                    End If
                    ' Rows with no item name in column 4, such as the trailing empty row, are
                    ' skipped entirely.
                    If MSF.TextMatrix(i, 4) <> "" Then

                        cmd = New SqlCommand("select CdItem from MstItm where ItemNme=@ItemNme", cn)
                        cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(i, 4))
                        cn.Open()
                        dr = cmd.ExecuteReader
                        ItmCd = ""
                        If dr.Read Then
                            ItmCd = dr(0).ToString
                        End If
                        cn.Close()
                        EQPDetailCode = ""
                        If EnggOff = 0 Then
                            If MSF.TextMatrix(i, 19) <> "" And (Not IsDBNull(MSF.TextMatrix(i, 6))) Then
                                ' Column 19 holds series and document number joined by a dash. A
                                ' value without a dash makes Itmsplit(1) throw, which lands in the
                                ' Catch.
                                Itmsplit = MSF.TextMatrix(i, 19).Split("-"c)
                                sql = "Update TrnEqp Set CdSale = @CdSale WHERE SERIES=@Series AND DOCNO= @DocNo"
                                CmdCommit.Parameters.Clear()
                                CmdCommit.CommandText = sql
                                CmdCommit.Parameters.AddWithValue("@CdSale", txtcode.Text)
                                CmdCommit.Parameters.AddWithValue("@Series", Itmsplit(0).ToString)
                                CmdCommit.Parameters.AddWithValue("@DocNo", Itmsplit(1))
                                CmdCommit.Connection = ConCommit
                                CmdCommit.ExecuteNonQuery()

                                ' This read runs on cn, outside the transaction, so it uses
                                ' read-uncommitted isolation. That keeps it from waiting on the
                                ' row that the pending update above has just locked.
                                sql = "Set Transaction Isolation Level Read Uncommitted Select Entno from TrnEQP Where SERIES=@Series AND DOCNO= @DocNo"
                                cmd = New SqlCommand(sql, cn)
                                cmd.Parameters.AddWithValue("@Series", Itmsplit(0).ToString)
                                cmd.Parameters.AddWithValue("@DocNo", Itmsplit(1))
                                cn.Close()
                                cn.Open()
                                EQPDetailCode = cmd.ExecuteScalar()
                                cn.Close()
                            End If
                        End If


                        ' The column order is deliberate: 39, 37 and 38 feed AVatPer, AVatAmt and
                        ' ItAmt. With 19 parameters, three zero literals for Oth1 to Oth3, and the
                        ' work-order and equipment codes, the values fill all 24 columns.
                        Dim LineValues() As Object = {txtcode.Text, ItmCd, MSF.TextMatrix(i, 6), _
                            Icount.ToString, Rsp.ToString, _
                            MSF.TextMatrix(i, 16), MSF.TextMatrix(i, 18), MSF.TextMatrix(i, 20), _
                            MSF.TextMatrix(i, 22), MSF.TextMatrix(i, 24), MSF.TextMatrix(i, 26), _
                            MSF.TextMatrix(i, 28), MSF.TextMatrix(i, 30), MSF.TextMatrix(i, 32), _
                            MSF.TextMatrix(i, 34), MSF.TextMatrix(i, 36), MSF.TextMatrix(i, 39), _
                            MSF.TextMatrix(i, 37), MSF.TextMatrix(i, 38)}

                        sql = "insert into TrnSalel(EntNo,CdItem,ItmDesc,Unit,MfgComp,BatchNo,ExpDt,FrPieces,ItQty,Rate,DisPer,DisAmt,SkimPer,SkimAmt,VatPer," & _
                        "VatAmt,AVatPer,AVatAmt,ItAmt,Oth1,Oth2,Oth3,CdWONo,cdEQPNo) Values("
                        .Parameters.Clear()
                        For pIdx = 0 To LineValues.Length - 1
                            sql &= "@p" & pIdx & ","
                            .Parameters.AddWithValue("@p" & pIdx, If(LineValues(pIdx), ""))
                        Next
                        sql &= "0,0,0,@CdWONo,@cdEQPNo)"
                        .Parameters.AddWithValue("@CdWONo", If(MSF.TextMatrix(i, 42), ""))
                        .Parameters.AddWithValue("@cdEQPNo", If(EQPDetailCode, ""))

                        .CommandText = sql
                        .Connection = ConCommit
                        limit = CmdCommit.ExecuteNonQuery()

                        ' PendQty is reduced by the new quantity and given back the old one.
                        ' Example: PendQty 10, old quantity 4, new quantity 6 gives 10 - 6 + 4 =
                        ' 8.
                        If cmbEntryType.Text = "Work Order" Then
                            Dim Qty, QtyOld As Double
                            Dim cdPO As Integer
                            Qty = Val(MSF.TextMatrix(i, 22))
                            QtyOld = Val(MSF.TextMatrix(i, 40))
                            cdPO = MSF.TextMatrix(i, 42)
                            sql = "Update TrnWorkOrderL set PendQty = (PendQty-@Qty+@QtyOld) WHERE Entno = @Entno AND CdItem = @CdItem"
                            CmdCommit.Parameters.Clear()
                            CmdCommit.CommandText = sql
                            CmdCommit.Parameters.AddWithValue("@Qty", Qty)
                            CmdCommit.Parameters.AddWithValue("@QtyOld", QtyOld)
                            CmdCommit.Parameters.AddWithValue("@Entno", cdPO)
                            CmdCommit.Parameters.AddWithValue("@CdItem", ItmCd)
                            CmdCommit.Connection = ConCommit
                            CmdCommit.ExecuteNonQuery()
                        End If
                    End If
                Next

                ' Only ledger postings of type Sal, Scr or Sdr for this entry are removed.
                ' Insert_TrnLed then writes them again inside the same transaction.
                sql = "If exists (Select Entno From TrnLedger Where Entno= @EntNo and (Etyp='Sal' Or Etyp='Scr' Or Etyp='Sdr')) Delete From TrnLedger Where Entno= @EntNo and (Etyp='Sal' Or Etyp='Scr' Or Etyp='Sdr')"
                CmdCommit.Parameters.Clear()
                CmdCommit.CommandText = sql
                CmdCommit.Parameters.AddWithValue("@EntNo", CdNo.ToString)
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()
                Insert_TrnLed(CdSalHead, CdLed)

                ' The commit happens only after every step above has succeeded. The form reset
                ' below runs only on success.
                Trans.Commit()
                MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)

                ' Setting Rows to 1 drops every data row under the header, and setting it to 2
                ' adds back a single empty row for the next entry.
                MSF.Rows = 1
                MSF.Rows = 2

                cleartextbox()
                Call codegenerate()

                GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
                GridtxtSalHead.Height = GridtxtSalHead.TextBox1.Height
                GridtxtRegCol.Height = GridtxtRegCol.TextBox1.Height
                cn.Close()

            Catch ex As Exception
                'Roll back the transaction. 
                Try
                    ' A committed or rolled-back SqlTransaction has no Connection. This check
                    ' stops a second rollback attempt.
                    If Trans.Connection IsNot Nothing Then
                        Trans.Rollback()


                    End If

                Catch ex1 As SqlException

                    ' This catch block will handle any errors 
                    ' that may have occurred while attempting
                    ' to roll back the transaction. 
                    If Trans.Connection IsNot Nothing Then

                        MsgBox("An exception of type " & ex1.GetType().ToString _
                                & " was encountered while attempting to roll back " & _
                                "the transaction.")

                    End If
                End Try

                MsgBox("Data Not Updated " & Chr(13) & "An exception of type " & ex.GetType().ToString & " was encountered while Updating the data.")

            Finally

                ' These steps run on every path, including success, an exception and the early
                ' Exit Sub. ConCommit is closed, and the shared CmdCommit and Trans are disposed.
                .Parameters.Clear()
                .Dispose()
                ConCommit.Close()
                Trans.Dispose()

            End Try
        End With

    End Sub
End Class
End Namespace
