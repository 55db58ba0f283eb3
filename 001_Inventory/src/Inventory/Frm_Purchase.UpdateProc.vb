' Saves an edit to a stored purchase bill. Codes for the party, purchase head, register column,
' commodity, units, makers and items are looked up by name on cn, outside any transaction. All
' writes then go through CmdCommit on ConCommit inside Trans: the stored TrnPur row is marked 'E',
' a new header row is inserted, the party balances are adjusted, the TrnPurL lines and TrnLedger
' postings are replaced, and only then is the transaction committed. StoredParty must run before
' any write, and TakeOffOldParty needs codeled and CmdCommit already bound to Trans, so their
' order inside updateproc matters. cleartextbox resets the form after a successful save.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Text
Imports System.Math

Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because lookups use cn and every write uses CmdCommit under Trans, a failure in any write
    ''' rolls back the header, balance, line and ledger changes together.
    ''' </summary>
    Public Sub updateproc()
        Dim pl As Integer
        Dim a As String
        Dim ITI As String
        Dim oth1 As Integer
        Dim reg As Integer
        Dim bal As Double
        Dim comid As Integer
        Dim gn As String
        Dim cashbook As String = ""
        ITI = ""
        gn = ""
        Dim it As String
        Dim ct As Integer
        it = ""
        a = ""
        cashbook = "NULL"

        ' f is a form field. It is reset here so that a duplicate found by an earlier save does
        ' not block this one. Only the duplicate scan below sets it to 1.
        f = 0

        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        ' The transaction starts before the lookups. On the early exits (duplicate bill, bad JV
        ' account), the Finally block closes ConCommit and disposes Trans without a commit.
        Trans = ConCommit.BeginTransaction()
        CmdCommit.Transaction = Trans

        Try
            Dim j, rowsize As Integer
            Dim l As String = ""
            Dim tch As Integer
            Dim crd As String = ""
            l = VB6.Format(Convert.ToString(System.DateTime.Now).Substring(0, 18), "dd-mmm-yyyy hh:mm:ss")
            gn = VB6.Format(Convert.ToString(System.DateTime.Now).Substring(0, 18), "dd-mmm-yyyy")

            ' a is the typed bill date in this format and is stored as InvDT.
            a = VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy")

            If cbimtoimvat.Checked = True Then
                it = "1"
            Else
                it = "0"
            End If

            ' A bill type outside these four leaves ITI empty, so PTyp is stored as "".
            If cmbbilltype.Text = "TAX" Then
                ITI = "T"
            ElseIf cmbbilltype.Text = "RETAIL" Then
                ITI = "R"
            ElseIf cmbbilltype.Text = "CST" Then
                ITI = "C"
            ElseIf cmbbilltype.Text = "LABOUR" Then
                ITI = "L"
            End If

            ' Any payment type other than CREDIT or CASH leaves crd empty for CCtyp.
            If cmbtype.Text = "CREDIT" Then
                crd = "R"
            ElseIf cmbtype.Text = "CASH" Then
                crd = "C"
            End If

            ' Credit bills store the literal text "NULL" in CshBk, not a database null. Only cash
            ' bills store the chosen cash book.
            If cmbtype.Text = "CREDIT" Then
                cashbook = "NULL"
            ElseIf cmbtype.Text = "CASH" Then
                cashbook = cbcashbook.Text
            End If

            ' With no party name the ledger lookup is skipped and pl stays 0 when passed to
            ' Insert_TrnLed.
            If GridtxtPartyNm.TextBox1.Text = "" Then
                GoTo A
            End If

            cmd = New SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
            cmd.Parameters.AddWithValue("@lednme", GridtxtPartyNm.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read() Then
                pl = dr.GetInt64(0)
            End If
            cn.Close()


A:
            If chkinttran.Checked = True Then
                ' tch is an Integer, so the strings "1" and "0" convert to 1 and 0. It is written
                ' back as text for IntTrans.
                tch = "1"
            Else : tch = "0"
            End If

            ' comid stays 0 both when no commodity is chosen and when the name matches no
            ' COMMODITY row.
            If cmbcomd.Text = "" Then
                comid = 0
            Else
                cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid ", cn)
                cmd.Parameters.AddWithValue("@name", cmbcomd.Text)

                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read() Then
                    comid = dr.GetInt32(0)
                End If
                cn.Close()
            End If


            ' Every other current TrnPur row for this party whose InvNo equals the trimmed bill number sets f to
            ' 1, which blocks the whole save below. The comparison is case-sensitive and trims
            ' only the typed value.
            cmd = New SqlCommand("Select InvNo from TrnPur where PartyNm=@PartyNm and EntNo<>@EntNo and IsNull(IsEditDel,'')<>'E'", cn)
            cmd.Parameters.AddWithValue("@PartyNm", GridtxtPartyNm.TextBox1.Text.Trim)
            cmd.Parameters.AddWithValue("@EntNo", CStr(CdNo))
            cn.Open()
            dr = cmd.ExecuteReader
            While dr.Read
                If dr.GetString(0) = txtbillno.Text.Trim Then
                    f = 1
                    ' Scanning stops at the first matching bill number. Closing cn at es also ends
                    ' the open reader.
                    GoTo es
                End If
            End While
es:
            cn.Close()


            'To Get PurHead Code 
            sql = "SELECT MstLedger.CdLed FROM MstLedger where MstLedger.LedNme=@LedNme"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNme", GridtxtPurHead.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' oth1 stays 0 when no ledger matches the purchase head. It is used both as
                ' PurHead and for Insert_TrnLed.
                oth1 = dr.GetInt64(0)
            End If
            cn.Close()

            'To Get Reg Column code
            sql = "select MstId from mstgen where MStName = 'REGCOLOUM' and name = @name"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@name", GridtxtRegCol.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' reg stays 0 when no REGCOLOUM entry matches.
                reg = dr.GetInt32(0)
            End If
            cn.Close()

            'To get PartyNm Code
            sql = "select CdLed from MstLedger where ledNme=@ledNme"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ledNme", GridtxtPartyNm.TextBox1.Text)
            cn.Close()
            codeled = 0
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' codeled is cleared before this lookup, so an unmatched party name leaves it 0.
                codeled = dr.GetInt64(0)
            End If
            cn.Close()

            ' bal starts from the party's stored PurBal, or 0 when codeled matches no ledger.
            sql = "select PurBal from MstLedger where CdLed=@CdLed "
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdLed", codeled.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                bal = dr.GetDouble(0)
            End If
            cn.Close()
            ' Called before any write of this save, so it returns the party the bill was posted to
            ' before the edit.
            Dim oldled As String = StoredParty()
            ' For an unchanged party, or when no bill is stored, the old amount is removed here
            ' and the new net amount is added after the insert. Example: PurBal 5000, finalamt
            ' 1200, net 1500 gives 3800, then 5300. For a new party the full net is added, and
            ' TakeOffOldParty takes finalamt off the old party.
            If oldled = "" Or oldled = codeled.ToString Then
                bal = bal - CType(finalamt, Double)
            End If


            ' Val reads a blank passing amount as 0, so the JV account is only required when a
            ' passing amount differs from the net amount.
            If Val(txtPassingAmt.Text) <> 0 Then
                If Val(txtnetamt.Text) <> Val(txtPassingAmt.Text) Then
                    sql = "SELECT MstLedger.CdLed FROM MstLedger where MstLedger.LedNme=@LedNme"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@LedNme", GridtxtJVAc.TextBox1.Text)
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        ' Both the credit and debit codes get the JV account's ledger code.
                        CdCredit = dr.GetInt64(0)
                        CdDebit = dr.GetInt64(0)
                    Else
                        cn.Close()
                        MsgBox("Please Enter Valid JV Account !!", MsgBoxStyle.OkOnly, MsgTitle)
                        GridtxtJVAc.Focus()
                        ' Exit Sub leaves the Try, so Finally still closes the connections and
                        ' disposes the uncommitted transaction.
                        Exit Sub
                    End If
                    cn.Close()
                End If
            End If


            If f = 0 Then

                If chkinttran.Checked = True Then
                    ct = "1"
                Else : ct = "0"
                End If

                ' Each array has 21 slots (0 to 20), but only slots 0 to 13 are bound below as Tp1
                ' to Tp14 and Ta1 to Ta14.
                Dim PartyActual As Double() = New Double(20) {}
                Dim PartyBal As Double() = New Double(20) {}


                Dim w As Integer = 0
                Dim v As Integer = 1
                ' v runs from 1 to 15, so the loop body runs 14 times and zeroes slots 0 to 13.
                Do

                    PartyBal(w) = 0
                    PartyActual(w) = 0
                    w = w + 1
                    v = v + 1
                Loop While v <= 14

                ' Column 7 of each MSF1 row holds a 1-based slot. A row with 3 there fills slot 2,
                ' which becomes Tp3 from column 3 and Ta3 from column 4. A later row with the same
                ' slot overwrites an earlier one. Text that does not convert, or a slot outside 1
                ' to 21, throws and rolls everything back.
                For j = 1 To MSF1.Rows - 1
                    v = MSF1.get_TextMatrix(j, 7)
                    PartyBal(v - 1) = MSF1.get_TextMatrix(j, 3)
                    PartyActual(v - 1) = MSF1.get_TextMatrix(j, 4)
                Next

                ' The stored row is marked 'E' rather than deleted. The duplicate bill scan
                ' ignores 'E' rows, so the superseded row no longer counts as a clash.
                CmdCommit.CommandText = "update TrnPur set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where Entno=@Entno"
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                CmdCommit.Parameters.AddWithValue("@Entno", CStr(CdNo))
                k = CmdCommit.ExecuteNonQuery

                ' The new header row takes its EntNo from txtcode.Text after this call, while the
                ' old row and its lines are addressed by CdNo.
                codegenerate()

                ' PurTyp is fixed to 'PURCHASE', IntAmt, DisAmt and CusAmt to 0, and IsEditDel to
                ' 'C' for the new row.
                sql = "insert into TrnPur(EntNo,InvNo,InvDT,CbPurTyp,ChnNo,ItoI,IntTrans,OrderNo,Trans,LrNo,CdComi,PTyp,CCtyp,PurHead,CdLed,PartyNm,Add1,Book,CshBk,Oth1,Oth2,RegCol,NtWt,Assval,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,RndOff,CdUser,Hostid,Remk,PurTyp,IntAmt,DisAmt,CusAmt,PassingAmt,IsEditDel) Values(@EntNo,@InvNo,@InvDT,@CbPurTyp,@ChnNo,@ItoI,@IntTrans,@OrderNo,@Trans,@LrNo,@CdComi,@PTyp,@CCtyp,@PurHead,@CdLed,@PartyNm,@Add1,@Book,@CshBk,@Oth1,@Oth2,@RegCol,@NtWt,@Assval,@Tp1,@Ta1,@Tp2,@Ta2,@Tp3,@Ta3,@Tp4,@Ta4,@Tp5,@Ta5,@Tp6,@Ta6,@Tp7,@Ta7,@Tp8,@Ta8,@Tp9,@Ta9,@Tp10,@Ta10,@Tp11,@Ta11,@Tp12,@Ta12,@Tp13,@Ta13,@Tp14,@Ta14,@Ta15,@RndOff,@CdUser,@Hostid,@Remk,'PURCHASE',0,0,0,@PassingAmt,'C')"

                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@InvNo", txtbillno.Text)
                CmdCommit.Parameters.AddWithValue("@InvDT", a)
                ' If purchasetype is Nothing, an empty string is bound instead.
                CmdCommit.Parameters.AddWithValue("@CbPurTyp", If(purchasetype, ""))
                CmdCommit.Parameters.AddWithValue("@ChnNo", txtchallanno.Text)
                CmdCommit.Parameters.AddWithValue("@ItoI", it)
                CmdCommit.Parameters.AddWithValue("@IntTrans", Convert.ToString(tch))
                CmdCommit.Parameters.AddWithValue("@OrderNo", txtorderno.Text)
                CmdCommit.Parameters.AddWithValue("@Trans", txttrans.Text)
                CmdCommit.Parameters.AddWithValue("@LrNo", txtlrno.Text)
                CmdCommit.Parameters.AddWithValue("@CdComi", Convert.ToString(comid))
                CmdCommit.Parameters.AddWithValue("@PTyp", ITI)
                CmdCommit.Parameters.AddWithValue("@CCtyp", crd)
                CmdCommit.Parameters.AddWithValue("@PurHead", oth1.ToString())
                CmdCommit.Parameters.AddWithValue("@CdLed", codeled)
                CmdCommit.Parameters.AddWithValue("@PartyNm", GridtxtPartyNm.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@Add1", txtadd1.Text)
                CmdCommit.Parameters.AddWithValue("@Book", txtbook.Text)
                CmdCommit.Parameters.AddWithValue("@CshBk", cashbook)
                CmdCommit.Parameters.AddWithValue("@Oth1", txtother1.Text)
                CmdCommit.Parameters.AddWithValue("@Oth2", txtother2.Text)
                CmdCommit.Parameters.AddWithValue("@RegCol", reg.ToString())
                CmdCommit.Parameters.AddWithValue("@NtWt", txtamt.Text)
                CmdCommit.Parameters.AddWithValue("@Assval", txtassval.Text)
                ' idx 0 to 13 binds @Tp1..@Tp14 and @Ta1..@Ta14 from the slot arrays. @Ta15 is
                ' bound separately to the net amount.
                For idx As Integer = 0 To 13
                    CmdCommit.Parameters.AddWithValue("@Tp" & (idx + 1).ToString(), PartyBal(idx).ToString())
                    CmdCommit.Parameters.AddWithValue("@Ta" & (idx + 1).ToString(), PartyActual(idx).ToString())
                Next
                CmdCommit.Parameters.AddWithValue("@Ta15", txtnetamt.Text)
                CmdCommit.Parameters.AddWithValue("@RndOff", txtrndoff.Text)
                CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString())
                CmdCommit.Parameters.AddWithValue("@Hostid", host1)
                CmdCommit.Parameters.AddWithValue("@Remk", txtrmk.Text)
                CmdCommit.Parameters.AddWithValue("@PassingAmt", txtPassingAmt.Text)
                rowsize = CmdCommit.ExecuteNonQuery

                ' CType throws on a blank or non-numeric net amount. That lands in Catch after the
                ' header insert, so the whole transaction is rolled back.
                bal = bal + CType(txtnetamt.Text, Double)


                ' This writes an absolute balance computed from the earlier read on cn, not a
                ' relative change like TakeOffOldParty's.
                sql = "Update MstLedger set Purbal=@Purbal where CdLed=@CdLed"
                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@Purbal", bal.ToString)
                CmdCommit.Parameters.AddWithValue("@CdLed", codeled.ToString)
                CmdCommit.ExecuteNonQuery()

                ' This runs after the new party's balance is written. It only changes anything
                ' when the bill moved to a different party.
                TakeOffOldParty(oldled)


                ' Lines are removed under the old CdNo and reinserted below under txtcode.Text.
                CmdCommit.CommandText = "Delete from TrnPurL where EntNo=@EntNo"
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", CStr(CdNo))
                CmdCommit.ExecuteNonQuery()

                ' Row 0 of MSF is skipped by starting at 1. Rows whose item name in column 4 is
                ' empty are not saved.
                For j = 1 To MSF.Rows - 1
                    ' Initialized on each row, so a lookup that finds no row stores 0.
                    Dim unitid1 As Integer = 0, compid1 As Integer = 0
                    Dim cditem As String

                    If MSF.get_TextMatrix(j, 8) = "" Then
                        unitid1 = 0
                    Else
                        ' Unit and maker lookups read uncommitted data on cn, a connection
                        ' separate from ConCommit.
                        cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select mstid from mstgen where MStName = 'UNIT' and name = @name", cn)
                        cmd.Parameters.AddWithValue("@name", MSF.get_TextMatrix(j, 8))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        If dr.Read() Then
                            unitid1 = dr.GetInt32(0)
                        End If
                        cn.Close()
                    End If

                    If MSF.get_TextMatrix(j, 14) = "" Then
                        compid1 = 0
                    Else
                        cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select mstid from mstgen where MStName = 'COMPANY NAME' and name = @name", cn)
                        cmd.Parameters.AddWithValue("@name", MSF.get_TextMatrix(j, 14))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        If dr.Read() Then
                            compid1 = dr.GetInt32(0)
                        End If
                        cn.Close()
                    End If

                    If MSF.get_TextMatrix(j, 4) <> "" Then
                        ' This reader stays open on cn while CmdCommit inserts on ConCommit, and
                        ' cn is closed after the insert. cditem is stored as "" when no item name
                        ' matches.
                        cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNme=@ItemNme", cn)
                        cmd.Parameters.AddWithValue("@ItemNme", MSF.get_TextMatrix(j, 4))
                        cn.Open()
                        dr = cmd.ExecuteReader
                        cditem = ""
                        If dr.Read Then
                            cditem = dr.GetValue(0).ToString
                        End If

                        CmdCommit.CommandText = "insert into TrnPurl(EntNo,CdItem,ItmDesc,Unit,MfgComp,BatchNo,ExpDt,FrPieces,ItQty,Rate,DisPer,DisAmt,SkimPer,SkimAmt,VatPer,VatAmt,AVatPer,AVatAmt,ItAmt,Oth1,Oth2,Oth3) Values(@EntNo,@CdItem,@ItmDesc,@Unit,@MfgComp,@BatchNo,@ExpDt,@FrPieces,@ItQty,@Rate,@DisPer,@DisAmt,@SkimPer,@SkimAmt,@VatPer,@VatAmt,@AVatPer,@AVatAmt,@ItAmt,0,0,0)"
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                        CmdCommit.Parameters.AddWithValue("@CdItem", cditem)
                        CmdCommit.Parameters.AddWithValue("@ItmDesc", MSF.get_TextMatrix(j, 6))
                        CmdCommit.Parameters.AddWithValue("@Unit", unitid1.ToString)
                        CmdCommit.Parameters.AddWithValue("@MfgComp", compid1.ToString)
                        CmdCommit.Parameters.AddWithValue("@BatchNo", MSF.get_TextMatrix(j, 16))
                        CmdCommit.Parameters.AddWithValue("@ExpDt", MSF.get_TextMatrix(j, 18))
                        CmdCommit.Parameters.AddWithValue("@FrPieces", MSF.get_TextMatrix(j, 20))
                        CmdCommit.Parameters.AddWithValue("@ItQty", MSF.get_TextMatrix(j, 22))
                        CmdCommit.Parameters.AddWithValue("@Rate", MSF.get_TextMatrix(j, 24))
                        CmdCommit.Parameters.AddWithValue("@DisPer", MSF.get_TextMatrix(j, 26))
                        CmdCommit.Parameters.AddWithValue("@DisAmt", MSF.get_TextMatrix(j, 28))
                        CmdCommit.Parameters.AddWithValue("@SkimPer", MSF.get_TextMatrix(j, 30))
                        CmdCommit.Parameters.AddWithValue("@SkimAmt", MSF.get_TextMatrix(j, 32))
                        CmdCommit.Parameters.AddWithValue("@VatPer", MSF.get_TextMatrix(j, 34))
                        CmdCommit.Parameters.AddWithValue("@VatAmt", MSF.get_TextMatrix(j, 36))
                        ' In the grid, AVatPer comes from column 39, AVatAmt from 37 and ItAmt
                        ' from 38. Oth1 to Oth3 are fixed at 0.
                        CmdCommit.Parameters.AddWithValue("@AVatPer", MSF.get_TextMatrix(j, 39))
                        CmdCommit.Parameters.AddWithValue("@AVatAmt", MSF.get_TextMatrix(j, 37))
                        CmdCommit.Parameters.AddWithValue("@ItAmt", MSF.get_TextMatrix(j, 38))
                        CmdCommit.Connection = ConCommit
                        CmdCommit.ExecuteNonQuery()

                        cn.Close()
                    End If
                Next


                ' This removes the old entry's Pur, Pcr and Pdr postings under DATA 'PUR'.
                ' Insert_TrnLed is then called with the purchase head code and the party code.
                sql = "If exists (Select Entno From TrnLedger Where DATA='PUR'  AND Entno= @Entno and (Etyp='Pur' Or Etyp='Pcr' Or Etyp='Pdr')) Delete From TrnLedger Where DATA='PUR'  AND Entno= @Entno and (Etyp='Pur' Or Etyp='Pcr' Or Etyp='Pdr')"
                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@Entno", CStr(CdNo))
                CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()


                Call Insert_TrnLed(oth1, pl)

                ' Commit is reached only after every write above has run without an exception.
                Trans.Commit()


                MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)

                ' Setting Rows to 1 drops every data row, and setting it to 2 adds back one blank
                ' row.
                MSF.Rows = 1
                MSF.Rows = 2

                Call cleartextbox()
                codegenerate()
                ' Each lookup control collapses back to the height of its text box.
                GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
                GridtxtPurHead.Height = GridtxtPurHead.TextBox1.Height
                GridtxtRegCol.Height = GridtxtRegCol.TextBox1.Height
                cn.Close()
            Else
                MsgBox("Party Bill No Is Already Exist !!!", MsgBoxStyle.OkOnly, MsgTitle)
                txtbillno.Focus()
                cn.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Try
                ' SqlTransaction.Connection becomes Nothing once the transaction is committed or
                ' rolled back. An exception raised after Commit therefore skips the rollback
                ' attempt.
                If Trans.Connection IsNot Nothing Then
                    Trans.Rollback()
                End If
            Catch exRollback As SqlException
                If Trans.Connection IsNot Nothing Then
                    MsgBox("An exception of type " & exRollback.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try

            MsgBox("Data Not Updated " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while Updating the data.")
        Finally
            ' Finally runs on every exit, including both Exit Sub branches.
            CmdCommit.Dispose()
            ConCommit.Close()
            cn.Close()
            Trans.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The party that the stored bill CdNo was posted to, or "" when no bill is stored.
    ''' </summary>
    Private Function StoredParty() As String
        ' Defaults to "", meaning no stored bill.
        StoredParty = ""
        cmd = New SqlCommand("select CdLed from TrnPur where EntNo=@EntNo", cn)
        cmd.Parameters.AddWithValue("@EntNo", CStr(CdNo))
        cn.Open()
        dr = cmd.ExecuteReader
        ' The first row read is used, and the query does not filter on IsEditDel. A null CdLed
        ' gives "" through DBNull's ToString, so it is treated as no stored party.
        If dr.Read Then
            StoredParty = dr.GetValue(0).ToString
        End If
        cn.Close()
    End Function

    ''' <summary>
    ''' When an edit moved the bill to another party, the old amount finalamt comes off the old
    ''' party's balance, inside the edit's transaction.
    ''' </summary>
    Private Sub TakeOffOldParty(ByVal oldled As String)
        ' This is the same test updateproc uses, so exactly one of the two paths removes finalamt:
        ' updateproc for an unchanged party, this method for a changed one.
        If oldled = "" Or oldled = codeled.ToString Then Exit Sub
        ' The balance is reduced in SQL, so for example an old party at 8000 with finalamt 1200
        ' ends at 6800. No connection is set here, so CmdCommit must still be on ConCommit under
        ' Trans, as updateproc leaves it.
        CmdCommit.CommandText = "Update MstLedger set Purbal=Purbal-@Amt where CdLed=@CdLed"
        CmdCommit.Parameters.Clear()
        CmdCommit.Parameters.AddWithValue("@Amt", CType(finalamt, Double))
        CmdCommit.Parameters.AddWithValue("@CdLed", oldled)
        CmdCommit.ExecuteNonQuery()
        CmdCommit.Parameters.Clear()
    End Sub

    Private Sub btnsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtpurhead_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' In either mode, Save stays enabled when the user has at least one of the Edit or Add
        ' rights. Other mode texts leave the buttons as they are.
        If lblmode.Text = "INSERT MODE" Then
            If URights.Edit = 0 And URights.Add = 0 Then
                btnsave.Enabled = False
            Else : btnsave.Enabled = True
            End If

        ElseIf lblmode.Text = "EDIT MODE" Then
            If URights.Edit = 0 And URights.Add = 0 Then
                btnsave.Enabled = False
            Else : btnsave.Enabled = True
            End If
            ' Imported bills cannot be deleted. Otherwise Delete follows the user's Del right.
            If ImportData = True Then
                btndelete.Enabled = False
            Else
                btndelete.Enabled = IIf(URights.Del = 0, False, True)
            End If
        End If
    End Sub

    Private Sub btndelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Resets the header fields after a save. It does not touch txtcode, cmbcomd, the check boxes
    ''' or the grids. updateproc clears MSF and calls codegenerate itself.
    ''' </summary>
    Sub cleartextbox()
        txtadd1.Text = ""
        txtamt.Text = ""
        txtbillno.Text = ""
        txtbook.Text = ""
        txtchallanno.Text = ""
        txtlrno.Text = ""
        txtnetamt.Text = ""
        txtPassingAmt.Text = ""
        txtorderno.Text = ""
        txtother1.Text = ""
        txtother2.Text = ""
        GridtxtPartyNm.TextBox1.Text = ""
        GridtxtPurHead.TextBox1.Text = ""
        GridtxtRegCol.TextBox1.Text = ""
        txtrmk.Text = ""
        txtrndoff.Text = ""
        txttotvat.Text = ""
        txttrans.Text = ""
        ' The bill type and payment type return to TAX and CREDIT, so a reset bill maps to PTyp
        ' "T" and CCtyp "R" on the next save.
        cmbbilltype.Text = "TAX"
        cmbtype.Text = "CREDIT"
        cbcashbook.Text = ""
        txtassval.Text = ""
        GridtxtPurHead.TextBox1.Focus()
        ' Returns the form to INSERT MODE, which txtpurhead_TextChanged reads when setting the
        ' Save and Delete buttons.
        lblmode.Text = "INSERT MODE"
    End Sub

    Private Sub btnfind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
End Namespace
