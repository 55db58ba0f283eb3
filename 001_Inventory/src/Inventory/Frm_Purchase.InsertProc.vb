' Saves a purchase bill from the form into the database as one transaction. The header goes to
' TrnPur and each item row of the MSF grid to TrnPurl. The party or cash-book balance in MstLedger
' is then raised by the net amount, Insert_TrnLed is called, and everything commits once on
' ConCommit under Trans. Lookups of ledger, commodity, unit, company and item codes run on the
' separate connection cn, which is opened and closed around each reader. insertproc resolves
' codes, rejects a bill number already saved for the same party, validates the form, writes, then
' resets the form; FillPurBal shares CmdCommit and so must run inside that open transaction, while
' fillitmcurrstock writes an item's stock from one grid row on cn.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    'Variable Declaration

    Sub insertproc()
        'CdItm is Item Code
        'InvNo is Bill Number
        'InvDt is Bill Date
        Dim cdpur As Integer
        Dim ImToIm As String = ""
        Dim Purty As String = ""
        Dim im1 As Integer
        Dim StrQte As String = ""
        Dim CdUser As String = ""
        Dim InvDt As String = ""
        Dim cashbook As String = "NULL"


        ' f is the duplicate flag: it stays 0 unless the bill-number scan below finds a match, and
        ' only f = 0 lets the save go ahead.
        f = 0

        Dim j As Integer
        Dim slab As Integer
        Dim cm As Integer
        Dim CdParty As Integer
        Dim mk As Integer

        ' Per-slab amounts indexed by slab number minus one; there are 21 slots, but only the
        ' first 14 are written to the header as Tp1..Tp14 and Ta1..Ta14.
        Dim TP(20) As Double
        Dim Ta(20) As Double

        Dim itname As String


        Dim Result As Integer

        ' The transaction begins before any validation, so every Exit Sub on a failed check still
        ' passes through Finally, where the uncommitted Trans is disposed and nothing it holds is
        ' kept.
        If ConCommit.State = ConnectionState.Closed Then
            ConCommit.Open()
        End If
        ' Every write below goes through CmdCommit on this transaction; the reads on cn are not
        ' part of it.
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans

        Try

            CdUser = VB6.Format(Convert.ToString(Date.Now).Substring(0, 18), "dd-mmm-yyyy")
            InvDt = VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy")

            If cbimtoimvat.Checked = True Then
                ImToIm = "1"
            Else
                ImToIm = "0"
            End If

            'Bill Type (PType)
            If CmbBillType.Text = "TAX" Then
                Purty = "T"
            ElseIf CmbBillType.Text = "RETAIL" Then
                Purty = "R"
            ElseIf CmbBillType.Text = "CST" Then
                Purty = "C"
            ElseIf CmbBillType.Text = "LABOUR" Then
                Purty = "L"
            End If


            'Credit Type (CcTyp)
            If CmbType.Text = "CREDIT" Then
                StrQte = "R"
            ElseIf CmbType.Text = "CASH" Then
                StrQte = "C"
            End If

            ' For credit bills, and for any type other than CASH, cashbook keeps the literal text
            ' "NULL", which is sent to CshBk as that string rather than as a database null.
            If cmbtype.Text = "CREDIT" Then
                cashbook = "NULL"
            ElseIf cmbtype.Text = "CASH" Then
                cashbook = cbcashbook.Text
            End If


            ' A blank party leaves CdParty at 0; the required-field check further down stops the
            ' save in that case anyway.
            If GridtxtPartyNm.TextBox1.Text = "" Then
            Else
                cmd = New SqlClient.SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
                cmd.Parameters.AddWithValue("@lednme", GridtxtPartyNm.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    CdParty = dr.GetInt64(0)
                End If
                cn.Close()
            End If



            ' j is an Integer, so the strings "1" and "0" convert implicitly; it is turned back
            ' into text for @IntTrans.
            If chkinttran.Checked = True Then
                j = "1"
            Else
                j = "0"
            End If

            ' Here cm is the commodity code for the header's CdComi, with 0 for a blank box; after
            ' the header is written it is reused as each line's unit code.
            If CmbComd.Text = "" Then
                cm = 0
            Else
                cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid ", cn)
                cmd.Parameters.AddWithValue("@name", CmbComd.Text)

                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    cm = dr.GetInt32(0)
                End If
                cn.Close()
            End If

            ' Only bills flagged IsEditDel 'C' are compared, which is the flag the header insert
            ' below writes, so every bill saved here is checked against later ones. Both bill
            ' numbers are trimmed, so " 45 " and "45" count as the same bill.
            cmd = New SqlClient.SqlCommand("Select InvNo from TrnPur where TrnPur.IsEditDel='C' And PartyNm=@PartyNm", cn)
            cmd.Parameters.AddWithValue("@PartyNm", GridtxtPartyNm.TextBox1.Text.Trim)

            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            While (dr.Read())
                Dim str1 As String = dr.GetString(0)
                If str1.Trim = txtbillno.Text.Trim Then
                    f = 1
                    Exit While
                End If
            End While
            cn.Close()

            ' Purchase head ledger code; if the name is not found cdpur stays 0 and is saved as
            ' "0".
            sql = "SELECT MstLedger.CdLed FROM MstLedger where MstLedger.LedNme=@LedNme"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNme", GridtxtPurHead.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                cdpur = dr.GetInt64(0)
            End If
            cn.Close()

            sql = "select MstId from mstgen where MStName = 'REGCOLOUM' and name = @name"

            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@name", GridtxtRegCol.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                im1 = dr.GetInt32(0)
            End If
            cn.Close()

            ' Everything up to the matching Else runs only when no duplicate was found.
            If f = 0 Then
                For mk = 0 To 20
                    Ta(mk) = 0
                    TP(mk) = 0
                    mk = mk + 1
                Next

                ' MSF1 holds one row per tax slab: column 7 is the 1-based slab number, and
                ' columns 3 and 4 are its two amounts. For example, a row with slab 3, "120.50"
                ' and "6.03" sets TP(2)=120.5 and Ta(2)=6.03, sent later as @Tp3 and @Ta3. Val
                ' turns blank cells into 0, and a later row with the same slab overwrites an
                ' earlier one.
                For i = 1 To MSF1.Rows - 1
                    slab = MSF1.TextMatrix(i, 7)
                    TP(slab - 1) = Val(MSF1.TextMatrix(i, 3))
                    Ta(slab - 1) = Val(MSF1.TextMatrix(i, 4))
                Next

                ' The required-field checks come after the lookups. Each failure shows a message,
                ' moves focus to the field and exits before anything is written.
                If GridtxtPurHead.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Purchase Head !!", , MsgTitle)
                    cn.Close()
                    GridtxtPurHead.TextBox1.Focus()
                    Exit Sub
                End If

                If txtbillno.Text = "" Then
                    MsgBox("Please Enter The Bill No !!", , MsgTitle)
                    cn.Close()
                    txtbillno.Focus()
                    Exit Sub
                End If

                If GridtxtPartyNm.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Party Name !!", , MsgTitle)
                    cn.Close()
                    GridtxtPartyNm.TextBox1.Focus()
                    Exit Sub
                End If

                ' Only the first grid row is checked for item, quantity (column 22) and rate
                ' (column 24); later rows without an item name are skipped by the line-insert
                ' loop.
                If MSF.TextMatrix(1, 4) = "" Then
                    MsgBox("Please Enter The Item Name !!", , MsgTitle)
                    cn.Close()
                    MSF.Row = 1
                    MSF.Col = 4
                    SetATextBox()
                    Exit Sub
                End If



                If MSF.TextMatrix(1, 22) = "" Then
                    MsgBox("Please Enter The Qty !!", , MsgTitle)
                    cn.Close()
                    MSF.Row = 1
                    MSF.Col = 22
                    SetTextBox()
                    Exit Sub
                End If

                If MSF.TextMatrix(1, 24) = "" Then
                    MsgBox("Please Enter The Rate !!", , MsgTitle)
                    cn.Close()
                    MSF.Row = 1
                    MSF.Col = 24
                    SetTextBox()
                    Exit Sub
                End If


                'JV Development Start
                If Val(txtPassingAmt.Text) <> 0 Then
                    If Val(txtnetamt.Text) <> Val(txtPassingAmt.Text) Then
                        sql = "SELECT MstLedger.CdLed FROM MstLedger where MstLedger.LedNme=@LedNme"
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@LedNme", gridtxtJVAc.TextBox1.Text)
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        If dr.Read Then
                            CdCredit = dr.GetInt64(0)
                            CdDebit = dr.GetInt64(0)
                        Else
                            cn.Close()
                            MsgBox("Please Enter Valid JV Account !!", , MsgTitle)
                            gridtxtJVAc.Focus()
                            Exit Sub
                        End If
                        cn.Close()

                    End If
                End If

                ' Column 40 of the current grid row is what fillitmcurrstock subtracts as stock
                ' already deducted; "0.00" makes it subtract nothing.
                MSF.TextMatrix(MSF.Row, 40) = "0.00"

                ' EntNo is the form's entry code and ties the TrnPurl rows to this header. host1
                ' is joined into the text rather than passed as a parameter. PurTyp is the fixed
                ' 'PURCHASE', IntAmt, DisAmt and CusAmt are zero, and IsEditDel 'C' is what the
                ' duplicate scan looks for.
                sql = "insert into TrnPur(EntNo,InvNo,InvDT,CbPurTyp,ChnNo,ItoI,IntTrans,OrderNo,Trans,LrNo,CdComi,PTyp,CCtyp,PurHead,CdLed,PartyNm,Add1,Book,CshBk,Oth1,Oth2,RegCol,NtWt,Assval,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,RndOff,CdUser,Hostid,Remk,PurTyp,IntAmt,DisAmt,CusAmt,PassingAmt,IsEditDel) Values(@EntNo,@InvNo,@InvDT,@CbPurTyp,@ChnNo,@ItoI,@IntTrans,@OrderNo,@Trans,@LrNo,@CdComi,@PTyp,@CCtyp,@PurHead,@CdLed,@PartyNm,@Add1,@Book,@CshBk,@Oth1,@Oth2,@RegCol,@NtWt,@Assval,@Tp1,@Ta1,@Tp2,@Ta2,@Tp3,@Ta3,@Tp4,@Ta4,@Tp5,@Ta5,@Tp6,@Ta6,@Tp7,@Ta7,@Tp8,@Ta8,@Tp9,@Ta9,@Tp10,@Ta10,@Tp11,@Ta11,@Tp12,@Ta12,@Tp13,@Ta13,@Tp14,@Ta14,@Ta15,@RndOff,@CdUser," & host1 & ",@Remk,'PURCHASE',0,0,0,@PassingAmt,'C')"

                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                ' CmdCommit is reused for every write in the transaction, so its parameters are
                ' cleared before each new statement to stop stale names from staying attached.
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@InvNo", txtbillno.Text)
                CmdCommit.Parameters.AddWithValue("@InvDT", InvDt & "")
                CmdCommit.Parameters.AddWithValue("@CbPurTyp", purchasetype & "")
                CmdCommit.Parameters.AddWithValue("@ChnNo", txtchallanno.Text)
                CmdCommit.Parameters.AddWithValue("@ItoI", ImToIm)
                CmdCommit.Parameters.AddWithValue("@IntTrans", Convert.ToString(j))
                CmdCommit.Parameters.AddWithValue("@OrderNo", txtorderno.Text)
                CmdCommit.Parameters.AddWithValue("@Trans", txttrans.Text)
                CmdCommit.Parameters.AddWithValue("@LrNo", txtlrno.Text)
                CmdCommit.Parameters.AddWithValue("@CdComi", Convert.ToString(cm))
                CmdCommit.Parameters.AddWithValue("@PTyp", Purty)
                CmdCommit.Parameters.AddWithValue("@CCtyp", StrQte)
                CmdCommit.Parameters.AddWithValue("@PurHead", cdpur.ToString)
                CmdCommit.Parameters.AddWithValue("@CdLed", Convert.ToString(CdParty))
                CmdCommit.Parameters.AddWithValue("@PartyNm", GridtxtPartyNm.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@Add1", txtadd1.Text)
                CmdCommit.Parameters.AddWithValue("@Book", txtbook.Text)
                CmdCommit.Parameters.AddWithValue("@CshBk", cashbook & "")
                CmdCommit.Parameters.AddWithValue("@Oth1", txtother1.Text)
                CmdCommit.Parameters.AddWithValue("@Oth2", txtother2.Text)
                CmdCommit.Parameters.AddWithValue("@RegCol", im1.ToString)
                CmdCommit.Parameters.AddWithValue("@NtWt", txtamt.Text)
                CmdCommit.Parameters.AddWithValue("@Assval", txtassval.Text)
                ' Slots 0 to 13 become Tp1..Tp14 and Ta1..Ta14; there is no Tp15, and Ta15 carries
                ' the net amount instead.
                For k As Integer = 0 To 13
                    CmdCommit.Parameters.AddWithValue("@Tp" & (k + 1).ToString, TP(k).ToString)
                    CmdCommit.Parameters.AddWithValue("@Ta" & (k + 1).ToString, Ta(k).ToString)
                Next
                CmdCommit.Parameters.AddWithValue("@Ta15", txtnetamt.Text)
                CmdCommit.Parameters.AddWithValue("@RndOff", txtrndoff.Text)
                CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString)
                CmdCommit.Parameters.AddWithValue("@Remk", txtrmk.Text)
                CmdCommit.Parameters.AddWithValue("@PassingAmt", txtPassingAmt.Text)
                Result = CmdCommit.ExecuteNonQuery
                CmdCommit.Parameters.Clear()


                ' Row 0 of MSF is its heading row, so data starts at 1; one TrnPurl row is written
                ' for each row that has an item name in column 4.
                For i = 1 To MSF.Rows - 1
                    ' The unit name in column 8 maps to a UNIT id in mstgen. Blank or unknown
                    ' gives 0, and cm is reset before the read so a failed lookup never keeps the
                    ' previous row's code.
                    If MSF.TextMatrix(i, 8) = "" Then
                        cm = 0
                    Else
                        cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'UNIT' and name = @name", cn)
                        cmd.Parameters.AddWithValue("@name", MSF.TextMatrix(i, 8))
                        cm = 0
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        If dr.Read Then
                            cm = dr.GetInt32(0)
                        End If
                        cn.Close()
                    End If


                    ' The company name in column 14 is resolved the same way into mk, with 0 for
                    ' blank or unknown.
                    If MSF.TextMatrix(i, 14) = "" Then
                        mk = 0
                    Else
                        cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'COMPANY NAME' and name = @name", cn)
                        cmd.Parameters.AddWithValue("@name", MSF.TextMatrix(i, 14))
                        mk = 0
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        If dr.Read Then
                            mk = dr.GetInt32(0)
                        End If
                        cn.Close()
                    End If

                    If MSF.TextMatrix(i, 4) <> "" Then
                        ' itname receives the item's CdItem code, not its name; an unknown item
                        ' leaves it as "".
                        cmd = New SqlClient.SqlCommand("select CdItem from MstItm where ItemNme=@ItemNme", cn)
                        cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(i, 4))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        itname = ""
                        If dr.Read Then
                            itname = dr(0).ToString()
                        End If
                        cn.Close()
                        ' Grid columns map by fixed position: @AVatPer comes from column 39,
                        ' @AVatAmt from 37 and @ItAmt from 38, while Oth1 to Oth3 are literal
                        ' zeros.
                        sql = "insert into TrnPurl(EntNo,CdItem,ItmDesc,Unit,MfgComp,BatchNo,ExpDt,FrPieces,ItQty,Rate,DisPer,DisAmt,SkimPer,SkimAmt,VatPer,VatAmt,AVatPer,AVatAmt,ItAmt,Oth1,Oth2,Oth3) Values(@EntNo,@CdItem,@ItmDesc,@Unit,@MfgComp,@BatchNo,@ExpDt,@FrPieces,@ItQty,@Rate,@DisPer,@DisAmt,@SkimPer,@SkimAmt,@VatPer,@VatAmt,@AVatPer,@AVatAmt,@ItAmt,0,0,0)"
                        CmdCommit.CommandText = sql
                        CmdCommit.Connection = ConCommit
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                        CmdCommit.Parameters.AddWithValue("@CdItem", itname)
                        CmdCommit.Parameters.AddWithValue("@ItmDesc", MSF.TextMatrix(i, 6) & "")
                        CmdCommit.Parameters.AddWithValue("@Unit", cm.ToString)
                        CmdCommit.Parameters.AddWithValue("@MfgComp", mk.ToString)
                        CmdCommit.Parameters.AddWithValue("@BatchNo", MSF.TextMatrix(i, 16) & "")
                        CmdCommit.Parameters.AddWithValue("@ExpDt", MSF.TextMatrix(i, 18) & "")
                        CmdCommit.Parameters.AddWithValue("@FrPieces", MSF.TextMatrix(i, 20) & "")
                        CmdCommit.Parameters.AddWithValue("@ItQty", MSF.TextMatrix(i, 22) & "")
                        CmdCommit.Parameters.AddWithValue("@Rate", MSF.TextMatrix(i, 24) & "")
                        CmdCommit.Parameters.AddWithValue("@DisPer", MSF.TextMatrix(i, 26) & "")
                        CmdCommit.Parameters.AddWithValue("@DisAmt", MSF.TextMatrix(i, 28) & "")
                        CmdCommit.Parameters.AddWithValue("@SkimPer", MSF.TextMatrix(i, 30) & "")
                        CmdCommit.Parameters.AddWithValue("@SkimAmt", MSF.TextMatrix(i, 32) & "")
                        CmdCommit.Parameters.AddWithValue("@VatPer", MSF.TextMatrix(i, 34) & "")
                        CmdCommit.Parameters.AddWithValue("@VatAmt", MSF.TextMatrix(i, 36) & "")
                        CmdCommit.Parameters.AddWithValue("@AVatPer", MSF.TextMatrix(i, 39) & "")
                        CmdCommit.Parameters.AddWithValue("@AVatAmt", MSF.TextMatrix(i, 37) & "")
                        CmdCommit.Parameters.AddWithValue("@ItAmt", MSF.TextMatrix(i, 38) & "")
                        Result = CmdCommit.ExecuteNonQuery
                        CmdCommit.Parameters.Clear()

                    End If

                Next

                ' The ledger balance update and Insert_TrnLed run before Commit in the same
                ' transaction, so a failure in either also undoes the header and line rows.
                FillPurBal()

                Insert_TrnLed(cdpur, CdParty)

                ' After Commit, Trans.Connection is Nothing, so an exception raised during the
                ' form reset below skips Rollback in the Catch.
                Trans.Commit()

                MsgBox("Record Is Successfully Inserted !!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, MsgTitle)
                ' Setting Rows to 1 and then 2 drops every data row and leaves one blank row for
                ' the next bill; MSF1 is reset the same way below.
                MSF.Rows = 1
                MSF.Rows = 2

                cleartextbox()

                codegenerate()

                GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
                GridtxtPurHead.Height = GridtxtPurHead.TextBox1.Height
                GridtxtRegCol.Height = GridtxtRegCol.TextBox1.Height
                MSF1.Rows = 1
                MSF1.Rows = 2
                ' For an imported bill, ImpClr is set and the form closes right after the save.
                If ImportData = True Then
                    ImpClr = True
                    Me.Close()
                End If


            Else
                ' Duplicate bill: nothing has been written, and Finally disposes the unused
                ' transaction.
                MsgBox("Party Bill No Is Already Exist !!!", , MsgTitle)
                cn.Close()
                txtbillno.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            Try
                ' Rollback is tried only while the transaction still has a connection, which is
                ' the case before a commit or an earlier rollback.
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch exRollback As SqlException
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & exRollback.GetType().ToString() & _
                      " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            ' The user sees the exception type but not its message text.
            MsgBox("Data Not Inserted " & Chr(13) & "An exception of type " & ex.GetType().ToString() & _
              " was encountered while inserting the data.")

        Finally
            ' Runs on every path, including the validation exits, so ConCommit is always closed
            ' and Trans ended here.
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Adds the bill's net amount to the purchase balance of the party ledger (credit) or the
    ''' cash-book ledger (cash). The update runs on CmdCommit, which carries Trans, so this must be
    ''' called while insertproc's transaction is still open.
    ''' </summary>
    Private Sub FillPurBal()
        Dim ctcode As Integer
        Dim ctbal As Double

        If CmbType.Text = "CREDIT" Then
            ' Read Uncommitted lets cn see TrnPur rows written by the still-open transaction,
            ' including this bill's header, without waiting on its locks. The join through TrnPur
            ' therefore finds the party even on its first purchase; rows must also have tablename
            ' 'Ledger'.
            sql = "Set Transaction Isolation Level Read Uncommitted SELECT TOP 1 TrnPur.CdLed, MstLedger.Purbal FROM TrnPur INNER JOIN MstLedger ON TrnPur.PartyNm = MstLedger.LedNme WHERE (TrnPur.PartyNm = @PartyNm) and tablename='Ledger'"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@PartyNm", GridtxtPartyNm.TextBox1.Text)

            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                ctcode = dr.GetInt32(0)

                If Not dr.IsDBNull(1) Then
                    ctbal = dr.GetDouble(1)

                End If
            End If
            cn.Close()
        ElseIf CmbType.Text = "CASH" Then
            ' For cash bills the balance belongs to the cash-book ledger, matched through
            ' TrnPur.CshBk instead of the party name.
            sql = "Set Transaction Isolation Level Read Uncommitted SELECT TOP 1 MstLedger.CdLed, MstLedger.Purbal FROM TrnPur INNER JOIN MstLedger ON TrnPur.CshBk = MstLedger.LedNme WHERE (TrnPur.CshBk = @CshBk)"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CshBk", cbcashbook.Text)

            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                ctcode = dr.GetInt64(0)

                If Not dr.IsDBNull(1) Then
                    ctbal = dr.GetDouble(1)

                End If
            End If
            cn.Close()
        End If

        ' Example: a Purbal of 1000 and a net amount of 250 give 1250. If nothing matched, or the
        ' type is neither CREDIT nor CASH, ctbal and ctcode stay 0, so the net amount alone is
        ' written against CdLed 0. A non-numeric net amount throws, and insertproc's Catch rolls
        ' back the whole bill.
        ctbal = ctbal + CDbl(txtnetamt.Text)
        sql = "Update MstLedger set Purbal='" & ctbal.ToString & "' where CdLed='" & ctcode.ToString & "'"
        CmdCommit.CommandText = sql
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()

    End Sub

    ''' <summary>
    ''' Sets an item's CurrStock from grid row i: the stock in column 41, less the already-deducted
    ''' amount in column 40, plus the quantity in column 22.
    ''' </summary>
    Private Sub fillitmcurrstock(ByVal i As Integer)

        Dim z As Integer

        sql = "select cditem from mstitm where ItemNme=@ItemNme"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(i, 4) & "")
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            ' An item name that is not found leaves z at 0.
            z = dr.GetValue(0)
        End If
        cn.Close()

        Dim StkAvail As Double
        Dim sktotal As Double
        Dim deductedStkAvail As Double
        Dim cm As Integer

        ' A blank column 40 counts as nothing deducted.
        If MSF.TextMatrix(i, 40) = "" Then
            deductedStkAvail = 0
        Else
            deductedStkAvail = CDbl(MSF.TextMatrix(i, 40))
        End If

        ' Example: 50 in column 41, 5 in column 40 and a quantity of 10 give 45 and then 55. The
        ' update runs on cn outside any transaction, so it takes effect at once; a blank quantity
        ' leaves the stock untouched.
        If MSF.TextMatrix(i, 22) <> "" Then
            StkAvail = CDbl(MSF.TextMatrix(i, 41)) - deductedStkAvail
            sktotal = StkAvail + CDbl(MSF.TextMatrix(i, 22))
            sql = "update mstitm set CurrStock='" & sktotal.ToString & "' where cditem='" & z.ToString & "'"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cn.Open()
            cm = cmd.ExecuteNonQuery()
            cn.Close()
        End If

    End Sub
End Class
End Namespace
