' Rewrites an existing sale bill when it is saved in edit mode, and also holds two form helpers:
' one sets the save and delete buttons from the mode and the user's rights, and one resets the
' entry fields. updateproc resolves names to codes through reads on the connection cn. It then
' does all writes through CmdCommit inside one transaction on ConCommit. In order, it flags the
' old TrnSale header, inserts a new header, moves the two ledger balances, replaces the TrnSaleL
' lines, relinks equipment and work-order quantities, and rebuilds the TrnLedger postings through
' Insert_TrnLed. The transaction is committed only once every step has succeeded, and the whole
' rewrite runs only when the bill number is not already used by another current entry.
Imports System.Text
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop


Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form
    Public Sub updateproc()

        Dim CdNa As Integer
        Dim CdLe As Integer
        Dim cashinvoice As String = ""
        Dim cash As String = "NULL"
        Dim C As Integer
        Dim IntTran As Integer = 0
        Dim CSTCD As Integer
        Dim cdunit As Integer
        Dim cdcomp As Integer
        Dim ledcd As Integer
        Dim importdate As String = ""
        Dim CUSDEFCT As String = ""
        Dim billtype As String = ""
        Dim OrdTyp As String = ""
        Dim SalBal As Double
        Dim PurBal As Double
        Dim CDIntTran As Integer
        Dim TaxP() As Double
        Dim TaxA() As Double
        Dim row As Integer

        cn1trn = New ADODB.Connection
        cmd1trn = New ADODB.Command

        Dim itmsubno() As String
        f = 0
        ' ConCommit is opened only when it is closed, because the Finally block closes it after
        ' every call. The transaction is bound to CmdCommit, so every write below joins it, while
        ' the lookups through cn run outside it.
        If ConCommit.State = ConnectionState.Closed Then
            ConCommit.Open()
        End If


        Trans = ConCommit.BeginTransaction()
        CmdCommit.Transaction = Trans

        Try


            ' Runs on cn only; each lookup below closes and reopens cn before it executes.
            sql = "Set Transaction Isolation Level Read Uncommitted "
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            k = cmd.ExecuteNonQuery()


            ' The bill date is sent to InvDT as text in day/abbreviated-month/year form, not as a
            ' date value.
            importdate = VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy")

            'For Entry in TrnSale
            If chkimtoimvat.Checked = True Then
                CUSDEFCT = "1"
            Else
                CUSDEFCT = "0"
            End If

            ' Any bill type other than the four listed leaves billtype empty, so PTyp is written
            ' as an empty string.
            If cmbbilltype.Text = "TAX" Then
                billtype = "T"
            ElseIf cmbbilltype.Text = "RETAIL" Then
                billtype = "R"
            ElseIf cmbbilltype.Text = "CST" Then
                billtype = "C"
            ElseIf cmbbilltype.Text = "LABOUR" Then
                billtype = "L"
            End If


            ' Credit gives CCtyp "R" and CshBk the literal text NULL (a string, not a database
            ' null). Cash gives "C" and the cash book name. Any other type keeps "" and "NULL".
            If cmbtype.Text = "CREDIT" Then
                cashinvoice = "R"
            ElseIf cmbtype.Text = "CASH" Then
                cashinvoice = "C"
            End If
            If cmbtype.Text = "CREDIT" Then
                cash = "NULL"
            ElseIf cmbtype.Text = "CASH" Then
                cash = cbcashbook.Text
            End If


            SalTyp1 = cmbtype.Text
            If cmbEntryType.Text = "Work Order" Then
                OrdTyp = "W"
            Else
                OrdTyp = "D"
            End If

            ' ledcd is the party's ledger code and is later passed to Insert_TrnLed. It stays 0
            ' when the party box is empty or the name is not found.
            If GridtxtPartyNm.TextBox1.Text <> "" Then
                cmd = New SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
                cmd.Parameters.AddWithValue("@lednme", GridtxtPartyNm.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ledcd = dr.GetInt64(0)
                End If
                cn.Close()
            End If

            If chkinttran.Checked = True Then
                IntTran = CInt("1")
            Else
                IntTran = CInt("0")
            End If


            ' Only the first commodity match by Mstid is read. This cdcomp value goes into the
            ' header's CdComi, and the line loop later reuses the variable for each row's company
            ' code.
            If cmbcomd.Text = "" Then
                cdcomp = 0
            Else
                cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid ", cn)
                cmd.Parameters.AddWithValue("@name", cmbcomd.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    cdcomp = dr.GetInt32(0)
                End If
                cn.Close()
            End If


            ' Looks for another entry still flagged 'C' with the same invoice number. Excluding
            ' CdNo lets the bill being edited keep its own number. Any trimmed match sets f to 1,
            ' which skips the whole rewrite.
            cmd = New SqlCommand("Select InvNo from TrnSale Where IsEditDel='C' and TrnSale.entno<>@entno and Invno = @invno", cn)
            cmd.Parameters.AddWithValue("@entno", CStr(CdNo))
            cmd.Parameters.AddWithValue("@invno", txtbillno.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            While dr.Read()

                If dr.GetString(0).Trim = txtbillno.Text.Trim Then
                    f = 1
                    Exit While
                End If
            End While
            cn.Close()
            ' CdLe is the sales-head ledger and SalBal its SaleBal, with NullNum covering a null
            ' balance. Subtracting finalamt here and adding the new net amount after the insert
            ' moves the balance by the difference. For example, 1000 - 400 + 500 gives 1100.
            sql = "SELECT MstLedger.CdLed,SaleBal FROM MstLedger Where MstLedger.LedNme=@LedNme"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNme", GridtxtSalHead.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                CdLe = dr.GetInt64(0)
                SalBal = NullNum(dr(1))
            End If
            cn.Close()
            SalBal = SalBal - finalamt
            ' Same adjustment for the party ledger's PurBal, keyed by codeled. The party name is
            ' looked up again here even though ledcd was read from the same name above.
            sql = "select CdLed,PurBal from MstLedger where ledNme=@ledNme "
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ledNme", GridtxtPartyNm.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                codeled = dr.GetInt64(0)
                PurBal = NullNum(dr(1))

            End If
            cn.Close()
            PurBal = PurBal - finalamt

            ' The JV account is required only when a passing amount is entered and differs from
            ' the net amount. The one ledger code found is stored as both CdCredit and CdDebit. A
            ' missing account shows a message and leaves before any write.
            If Val(txtPassingAmt.Text) <> 0 Then
                If Val(txtnetamt.Text) <> Val(txtPassingAmt.Text) Then
                    sql = "SELECT MstLedger.CdLed FROM MstLedger where MstLedger.LedNme=@LedNme"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@LedNme", gridtxtJVAc.TextBox1.Text)
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        CdCredit = dr.GetInt64(0)
                        CdDebit = dr.GetInt64(0)

                    Else
                        MsgBox("Please Enter Valid JV Account !!", MsgBoxStyle.OkOnly, MsgTitle)
                        cn.Close()
                        gridtxtJVAc.Focus()
                        Exit Sub
                    End If
                    cn.Close()
                End If
            End If

            ' CdNa is the register-column code from mstgen. It stays 0 when the name is not found.
            sql = "select MstId from mstgen where MStName = 'REGCOLOUM' and name = @name"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@name", GridtxtRegCol.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                CdNa = dr.GetInt32(0)
            End If
            cn.Close()
            ' CSTCD defaults to 0. If several department rows match, the loop keeps the last one
            ' read.
            CSTCD = 0
            cmd = New SqlCommand("select MstId from mstgen where mstname='DEPARTMENT' and name = @name", cn)
            cmd.Parameters.AddWithValue("@name", gridtxtDepartment.TextBox1.Text)

            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            While dr.Read
                CSTCD = dr.GetInt32(0)
            End While
            cn.Close()


            If f = 0 Then
                If chkinttran.Checked = True Then
                    CDIntTran = CInt("1")
                Else
                    CDIntTran = CInt("0")
                End If


                ' Both arrays get indexes 0 to 20, and the loop zeroes the first 14 slots, which
                ' are the ones sent as Tp1..Tp14 and Ta1..Ta14.
                ReDim TaxP(20)
                ReDim TaxA(20)
                Dim slot As Integer = 0
                For row = 1 To 14
                    TaxP(slot) = 0
                    TaxA(slot) = 0
                    slot = slot + 1
                Next

                ' Column 7 of each MSF1 row holds a 1-based slot number, while columns 3 and 4
                ' hold the rate and amount. A row with 3 in column 7 fills index 2, which is sent
                ' as @Tp3/@Ta3. A slot of 0 or above 21 throws and ends in the rollback below.
                For row = 1 To MSF1.Rows - 1
                    slot = MSF1.TextMatrix(row, 7)
                    TaxP(slot - 1) = MSF1.TextMatrix(row, 3)
                    TaxA(slot - 1) = MSF1.TextMatrix(row, 4)
                Next
                'ENTRY FOR TRNSALE TABLE FOR UPDATE

                CmdCommit.CommandText = "Update TrnSale set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where Entno=@Entno"
                ' The old header row is kept, not deleted. It is flagged 'E' with the user, host
                ' and server time, and the new header below is inserted with 'C', the flag that
                ' the duplicate-invoice check filters on.
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                CmdCommit.Parameters.AddWithValue("@Entno", CStr(CdNo))
                k = CmdCommit.ExecuteNonQuery()

                ' With EnggOff at 0, every equipment row linked to this entry is unlinked first.
                ' The line loop then links only the equipment still listed on the grid.
                If EnggOff = 0 Then
                    'To make cdsale="" when Delete or update bill entry.
                    CmdCommit.CommandText = "Update TrnEQP Set cdSale ='' Where cdSale=@cdSale"
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@cdSale", CStr(CdNo))
                    CmdCommit.ExecuteNonQuery()
                End If

                ' Runs before the insert. The new header and lines take EntNo from txtcode.Text,
                ' while the rows being flagged, deleted and unlinked are matched on CdNo.
                Call codegenerate() 'Code generate 

                ' SalTyp, IntAmt, DisAmt and CusAmt are fixed literals. IsEditDel is always 'C'
                ' for the rewritten row.
                sql = "insert into TrnSale(EntNo,InvNo,InvDT,cbSalTyp,OrderType,ChnNo,ItoI,IntTrans,OrderNo,Trans,LrNo,CdComi,PTyp,CCtyp,SalHead,CdLed,PartyNm,Add1,Book,CshBk,Oth1,Oth2,RegCol,NtWt,Assval,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,RndOff,CdUser,Hostid,Remk,SalTyp,IntAmt,DisAmt,CusAmt,IsEditDel,CdDept) " & _
                "Values(@EntNo,@InvNo,@InvDT,@cbSalTyp,@OrderType,@ChnNo,@ItoI,@IntTrans,@OrderNo,@Trans,@LrNo,@CdComi,@PTyp,@CCtyp,@SalHead,@CdLed,@PartyNm,@Add1,@Book,@CshBk,@Oth1,@Oth2,@RegCol,@NtWt,@Assval," & _
                "@Tp1,@Ta1,@Tp2,@Ta2,@Tp3,@Ta3,@Tp4,@Ta4,@Tp5,@Ta5,@Tp6,@Ta6,@Tp7,@Ta7,@Tp8,@Ta8,@Tp9,@Ta9,@Tp10,@Ta10,@Tp11,@Ta11,@Tp12,@Ta12,@Tp13,@Ta13,@Tp14,@Ta14," & _
                "@Ta15,@RndOff,@CdUser,@Hostid,@Remk,'Sale',0,0,0,'C',@CdDept)"

                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@InvNo", txtbillno.Text)
                CmdCommit.Parameters.AddWithValue("@InvDT", importdate)
                CmdCommit.Parameters.AddWithValue("@cbSalTyp", If(SaleType, ""))
                CmdCommit.Parameters.AddWithValue("@OrderType", OrdTyp)
                CmdCommit.Parameters.AddWithValue("@ChnNo", txtchallanno.Text)
                CmdCommit.Parameters.AddWithValue("@ItoI", CUSDEFCT)
                CmdCommit.Parameters.AddWithValue("@IntTrans", Convert.ToString(IntTran))
                CmdCommit.Parameters.AddWithValue("@OrderNo", txtorderno.Text)
                CmdCommit.Parameters.AddWithValue("@Trans", txttrans.Text)
                CmdCommit.Parameters.AddWithValue("@LrNo", txtlrno.Text)
                CmdCommit.Parameters.AddWithValue("@CdComi", Convert.ToString(cdcomp))
                CmdCommit.Parameters.AddWithValue("@PTyp", billtype)
                CmdCommit.Parameters.AddWithValue("@CCtyp", cashinvoice)
                CmdCommit.Parameters.AddWithValue("@SalHead", CdLe.ToString())
                CmdCommit.Parameters.AddWithValue("@CdLed", If(codeled, ""))
                CmdCommit.Parameters.AddWithValue("@PartyNm", GridtxtPartyNm.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@Add1", txtadd1.Text)
                CmdCommit.Parameters.AddWithValue("@Book", txtbook.Text)
                CmdCommit.Parameters.AddWithValue("@CshBk", cash)
                CmdCommit.Parameters.AddWithValue("@Oth1", txtother1.Text)
                CmdCommit.Parameters.AddWithValue("@Oth2", txtother2.Text)
                CmdCommit.Parameters.AddWithValue("@RegCol", CdNa.ToString())
                CmdCommit.Parameters.AddWithValue("@NtWt", txtamt.Text)
                CmdCommit.Parameters.AddWithValue("@Assval", txtassval.Text)
                ' Index tx maps to pair tx+1, so TaxP(0) becomes @Tp1 and TaxA(13) becomes @Ta14.
                ' Ta15 is not a tax slot; it carries the net amount.
                For tx As Integer = 0 To 13
                    CmdCommit.Parameters.AddWithValue("@Tp" & (tx + 1), TaxP(tx).ToString())
                    CmdCommit.Parameters.AddWithValue("@Ta" & (tx + 1), TaxA(tx).ToString())
                Next
                CmdCommit.Parameters.AddWithValue("@Ta15", txtnetamt.Text)
                CmdCommit.Parameters.AddWithValue("@RndOff", txtrndoff.Text)
                CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString)
                CmdCommit.Parameters.AddWithValue("@Hostid", host1)
                CmdCommit.Parameters.AddWithValue("@Remk", txtrmk.Text)
                CmdCommit.Parameters.AddWithValue("@CdDept", CSTCD)
                C = CmdCommit.ExecuteNonQuery()
                ' The net amount text is converted to Double here. An empty box throws, and the
                ' handler rolls back the whole update.
                SalBal = SalBal + txtnetamt.Text
                PurBal = PurBal + txtnetamt.Text


                ' Writes the adjusted sales-head balance inside the transaction, so it is undone
                ' together with the header if a later step fails.
                sql = "Update MstLedger set SaleBal=@SaleBal where CdLed=@CdLed"
                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@SaleBal", SalBal.ToString())
                CmdCommit.Parameters.AddWithValue("@CdLed", CdLe.ToString())
                v = CmdCommit.ExecuteNonQuery()

                ' Writes the party balance to the ledger found by name above, keyed by codeled.
                sql = "Update MstLedger set PurBal=@PurBal where CdLed=@CdLed"
                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@PurBal", PurBal.ToString())
                CmdCommit.Parameters.AddWithValue("@CdLed", codeled.ToString())
                v = CmdCommit.ExecuteNonQuery()

                'ENTRY FOR TRNSALEL TABLE FOR UPDATE 
                sql = "delete from TrnSaleL where EntNo=@EntNo"
                ' Every old line row is removed, and the loop below reinserts one row per filled
                ' grid row. Lines removed from the grid therefore disappear.
                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", CStr(CdNo))
                C = CmdCommit.ExecuteNonQuery()

                ' Row 0 of MSF is the header, so data rows start at 1.
                For row = 1 To MSF.Rows - 1


                    ' A blank unit column gives 0. A name that is not found leaves cdunit with the
                    ' previous row's value.
                    If MSF.TextMatrix(row, 8) = "" Then
                        cdunit = 0
                    Else
                        cmd = New SqlCommand("select mstid from mstgen where MStName = 'UNIT' and name = @name", cn)
                        cmd.Parameters.AddWithValue("@name", MSF.TextMatrix(row, 8))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            cdunit = dr.GetInt32(0)
                        End If
                        cn.Close()
                    End If

                    ' A blank company column gives 0. A name that is not found keeps the previous
                    ' value, which for the first row is the commodity code.
                    If MSF.TextMatrix(row, 14) = "" Then
                        cdcomp = 0
                    Else
                        cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMPANY NAME' and name = @name", cn)
                        cmd.Parameters.AddWithValue("@name", MSF.TextMatrix(row, 14))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            cdcomp = dr.GetInt32(0)
                        End If
                        cn.Close()
                    End If

                    ' Rows with no item name in column 4, such as the empty trailing row, write
                    ' nothing and adjust no work order.
                    If MSF.TextMatrix(row, 4) <> "" Then
                        cmd = New SqlCommand("select CdItem from MstItm where ItemNme=@ItemNme", cn)
                        cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(row, 4))
                        cn.Open()
                        dr = cmd.ExecuteReader
                        Dim cditem As String = ""
                        If dr.Read Then
                            cditem = dr(0).ToString
                        End If
                        cn.Close()


                        Dim cdEqp As String = ""
                        ' Column 19 holds a SERIES-DOCNO pair. For example, "A-17" splits into
                        ' SERIES "A" and DOCNO "17". A value without a dash throws on itmsubno(1)
                        ' and rolls everything back.
                        If EnggOff = 0 Then
                            If MSF.TextMatrix(row, 19) <> "" And Not IsDBNull(MSF.TextMatrix(row, 6)) Then

                                itmsubno = MSF.TextMatrix(row, 19).Split("-"c)
                                sql = "Update TrnEqp Set CdSale = @CdSale WHERE SERIES=@SERIES AND DOCNO= @DOCNO"
                                CmdCommit.CommandText = sql
                                CmdCommit.Connection = ConCommit
                                CmdCommit.Parameters.Clear()
                                CmdCommit.Parameters.AddWithValue("@CdSale", txtcode.Text)
                                CmdCommit.Parameters.AddWithValue("@SERIES", itmsubno(0).ToString)
                                CmdCommit.Parameters.AddWithValue("@DOCNO", itmsubno(1))
                                CmdCommit.ExecuteNonQuery()

                                ' Reads the equipment's Entno on cn. Read uncommitted lets this
                                ' select see rows that the open transaction has just updated
                                ' without waiting for their locks. The value is stored in the
                                ' line's CdEqpNo.
                                sql = "Set Transaction Isolation Level Read Uncommitted " & _
                                         "Select Entno from TrnEQP Where SERIES=@SERIES AND" & " " & "DOCNO= @DOCNO"

                                cmd = New SqlCommand(sql, cn)
                                cmd.Parameters.AddWithValue("@SERIES", itmsubno(0).ToString)
                                cmd.Parameters.AddWithValue("@DOCNO", itmsubno(1))
                                cn.Close()
                                cn.Open()
                                cdEqp = cmd.ExecuteScalar
                                cn.Close()


                            End If
                        End If

                        ' Grid columns are not in field order. AVatPer comes from column 39,
                        ' AVatAmt from 37 and ItAmt from 38. Oth1 to Oth3 are always written as 0.
                        sql = "insert into TrnSalel(EntNo,CdItem,ItmDesc,Unit,MfgComp,BatchNo,ExpDt,FrPieces,ItQty,Rate,DisPer,DisAmt,SkimPer,SkimAmt,VatPer,VatAmt,AVatPer,AVatAmt,ItAmt,Oth1,Oth2,Oth3,CdWONo,CdEqpNo) " & _
                        "Values(@EntNo,@CdItem,@ItmDesc,@Unit,@MfgComp,@BatchNo,@ExpDt,@FrPieces,@ItQty,@Rate,@DisPer,@DisAmt,@SkimPer,@SkimAmt,@VatPer,@VatAmt,@AVatPer,@AVatAmt,@ItAmt,0,0,0,@CdWONo,@CdEqpNo)"
                        CmdCommit.CommandText = sql
                        CmdCommit.Connection = ConCommit
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                        CmdCommit.Parameters.AddWithValue("@CdItem", cditem)
                        CmdCommit.Parameters.AddWithValue("@ItmDesc", MSF.TextMatrix(row, 6))
                        CmdCommit.Parameters.AddWithValue("@Unit", cdunit.ToString())
                        CmdCommit.Parameters.AddWithValue("@MfgComp", cdcomp.ToString())
                        CmdCommit.Parameters.AddWithValue("@BatchNo", MSF.TextMatrix(row, 16))
                        CmdCommit.Parameters.AddWithValue("@ExpDt", MSF.TextMatrix(row, 18))
                        CmdCommit.Parameters.AddWithValue("@FrPieces", MSF.TextMatrix(row, 20))
                        CmdCommit.Parameters.AddWithValue("@ItQty", MSF.TextMatrix(row, 22))
                        CmdCommit.Parameters.AddWithValue("@Rate", MSF.TextMatrix(row, 24))
                        CmdCommit.Parameters.AddWithValue("@DisPer", MSF.TextMatrix(row, 26))
                        CmdCommit.Parameters.AddWithValue("@DisAmt", MSF.TextMatrix(row, 28))
                        CmdCommit.Parameters.AddWithValue("@SkimPer", MSF.TextMatrix(row, 30))
                        CmdCommit.Parameters.AddWithValue("@SkimAmt", MSF.TextMatrix(row, 32))
                        CmdCommit.Parameters.AddWithValue("@VatPer", MSF.TextMatrix(row, 34))
                        CmdCommit.Parameters.AddWithValue("@VatAmt", MSF.TextMatrix(row, 36))
                        CmdCommit.Parameters.AddWithValue("@AVatPer", MSF.TextMatrix(row, 39))
                        CmdCommit.Parameters.AddWithValue("@AVatAmt", MSF.TextMatrix(row, 37))
                        CmdCommit.Parameters.AddWithValue("@ItAmt", MSF.TextMatrix(row, 38))
                        CmdCommit.Parameters.AddWithValue("@CdWONo", MSF.TextMatrix(row, 42))
                        CmdCommit.Parameters.AddWithValue("@CdEqpNo", If(cdEqp, ""))
                        C = CmdCommit.ExecuteNonQuery()

                        ' Quantities are matched per work order (column 42) and item. The row's
                        ' quantity in column 22 is taken off PendQty and column 40 is added back.
                        ' With PendQty 10, a quantity of 6 and 4 in column 40, the result is 10 -
                        ' 6 + 4 = 8.
                        If cmbEntryType.Text = "Work Order" Then
                            Dim pendqty As Double = Val(MSF.TextMatrix(row, 22))
                            Dim CheckQty As Double = Val(MSF.TextMatrix(row, 40))
                            Dim Ordno As Integer = MSF.TextMatrix(row, 42)
                            sql = "Update TrnWorkOrderL set PendQty = (PendQty-@pendqty+@CheckQty)" & " " & "WHERE Entno = @Ordno AND CdItem = @CdItem"
                            CmdCommit.CommandText = sql
                            CmdCommit.Connection = ConCommit
                            CmdCommit.Parameters.Clear()
                            CmdCommit.Parameters.AddWithValue("@pendqty", pendqty)
                            CmdCommit.Parameters.AddWithValue("@CheckQty", CheckQty)
                            CmdCommit.Parameters.AddWithValue("@Ordno", Ordno)
                            CmdCommit.Parameters.AddWithValue("@CdItem", cditem)
                            CmdCommit.ExecuteNonQuery()
                        End If

                    End If

                Next


                ' Clears only the Sal, Scr and Sdr postings of the old entry number. Insert_TrnLed
                ' then writes the new postings from the sales-head and party ledger codes.
                sql = "If exists (Select Entno From TrnLedger Where Entno= @EntNo and (Etyp='Sal' Or Etyp='Scr' Or Etyp='Sdr')) Delete From TrnLedger Where Entno= @EntNo and (Etyp='Sal' Or Etyp='Scr' Or Etyp='Sdr')"
                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", CStr(CdNo))
                CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()

                Call Insert_TrnLed(CdLe, ledcd)

                ' Commit happens after every write. After it, Trans.Connection is Nothing, so an
                ' error during the form reset below skips the rollback and only shows the message.
                Trans.Commit()
                MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                ' Setting Rows to 1 and then 2 drops all lines and leaves one empty data row for
                ' the next entry.
                MSF.Rows = 1
                MSF.Rows = 2
                Call cleartextbox()
                ' Called again after the clear, which switches the form to insert mode, so the
                ' form is ready for a new entry.
                Call codegenerate()
                GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
                GridtxtSalHead.Height = GridtxtSalHead.TextBox1.Height
                GridtxtRegCol.Height = GridtxtRegCol.TextBox1.Height

                cn.Close()
            Else
                ' In this branch nothing has been written through CmdCommit. The Finally block
                ' still closes ConCommit and disposes the unused transaction.
                MsgBox("Bill No Is Already Exist !!!", MsgBoxStyle.OkOnly, MsgTitle)
                txtbillno.Focus()
                cn.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Try
                ' The rollback is attempted only while the transaction still has a connection,
                ' which is false once it has been committed or rolled back.
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch ex2 As SqlException

                If _
                Not (Trans.Connection Is Nothing) Then
                    MsgBox(("An exception of type " & (ex2.GetType.ToString & " was encountered while attempting to roll back the transaction.")))
                End If
            End Try
            ' Only the exception type is shown to the user, not its message.
            MsgBox(("Data Not Updated " & (Chr(13) & ("An exception of type " & (ex.GetType.ToString & " was encountered while Updating the data.")))))

        Finally
            ' Runs on every exit, including both Exit Sub paths. Closing ConCommit here is why the
            ' next call reopens it before starting a new transaction.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

    End Sub

    Private Sub btnsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' In insert mode, save is enabled unless the user has neither edit nor add rights. In edit
    ''' mode, work-order entries cannot be saved, other entries keep their save state, and delete
    ''' follows the delete right.
    ''' </summary>
    Private Sub txtSalhead_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If lblmode.Text = "Insert Mode" Then
            If (URights.Edit = 0 And URights.Add = 0) Then
                btnsave.Enabled = False
            Else
                btnsave.Enabled = True
            End If
        ElseIf lblmode.Text = "Edit Mode" Then
            If cmbEntryType.Text = "Work Order" Then
                btnsave.Enabled = False
            End If
            btndelete.Enabled = IIf(URights.Del = 0, False, True)
        End If
    End Sub

    Private Sub btndelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Resets the header fields to an empty credit TAX bill and puts the form back in insert mode,
    ''' which the sales-head handler reads to decide the button states. The item grids are reset by
    ''' the caller.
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
        txtrmk.Text = ""
        txtrndoff.Text = ""
        txttotvat.Text = ""
        txttrans.Text = ""
        cmbbilltype.Text = "TAX"
        cmbtype.Text = "CREDIT"
        cbcashbook.Text = ""
        txtassval.Text = ""
        GridtxtSalHead.TextBox1.Focus()
        lblmode.Text = "Insert Mode"
    End Sub

    Private Sub btnfind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
End Namespace
