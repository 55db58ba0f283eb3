' Saves a new MIN from the form in one pass. It checks the grid rows and header fields, then
' inserts the TrnMIN header and one TrnMINL row per qualifying grid row through CmdCommit inside a
' single transaction on ConCommit. Linked purchase-order lines, gate-pass return lines and stock
' are updated in the same pass. Code lookups by name (ledger, employee, commodity, unit, location,
' item) run on the separate connection cn, outside that transaction. chkEntryLock must run first
' so that txtcode holds the entry number that keys the header, every line and the closing TrnMINL
' updates.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Takes the next free entry number again just before a new MIN is saved, so that an entry
    ''' saved meanwhile from another workstation does not hold the same EntNo.
    ''' </summary>
    Private Sub chkEntryLock()
        ' Outside INSERT MODE the entry number already in txtcode is kept unchanged.
        If lblmode.Text = "INSERT MODE" Then codegenerate()
    End Sub

    ''' <summary>
    ''' Control runs in this order: refresh the entry number, open the transaction, resolve codes,
    ''' validate the grid, check for a duplicate MIN number, insert the header, then loop over the
    ''' grid rows, run the final TrnMINL updates and commit. Every Exit Sub inside the Try still
    ''' passes through Finally, which closes ConCommit and disposes the transaction.
    ''' </summary>
    Private Sub insertproc()
        Dim sqldtb As String = ""
        Dim itm As Integer
        Dim itmdcd As Integer
        Dim cmdcode As Integer
        Dim supcode As Integer
        Dim dircode, unitcode As Integer
        Dim puramt As Double
        Dim comdcode As Integer
        Dim itcdnm As String
        Dim itmname, dept, itmgrp, cmdname As String
        Dim SYesNo As String = ""
        Dim fnl_Amt As Double
        Dim geyentcode, looktrn As Integer
        Dim gynocode As Integer
        Dim billdate, chaldate As String
        Dim gypassdate As String
        ' Runs before the transaction opens so the EntNo bound to the header and lines below is
        ' the latest one.
        chkEntryLock()
        ' fl stays 0 unless the duplicate check below finds the same MIN number and series. Only
        ' fl = 0 leads to the insert branch.
        fl = 0
        billdate = VB6.Format(mtbbilldate.Text, "dd/MMM/yyyy")
        chaldate = VB6.Format(mtbchlndate.Text, "dd/MMM/yyyy")
        gypassdate = VB6.Format(mtbgateentrydate.Text, "dd/MMM/yyyy")

        Dim n, ipnt, irow, ivatrow, itotrow As Integer
        Dim ent, series, sr_num As String
        Dim validstr As String

        Dim tpr(), tpa As Double
        Dim sd1() As Double
        Dim dval, address, hcode, supncode, pocode, employpcode, recedby As Integer
        Dim voucode, prvamt, pndast, csamt As Double
        Dim rstr As String = ""
        Dim voumst As String
        Dim strar() As String
        Dim avlbamt, entvoucamt As Double
        Dim cmdst, Comd As String
        Dim chk As Object
        Dim suppcd, ivtyp, slkcd, mothcode, acccode As Integer
        Dim strin As String
        Dim query As String
        Dim FinalAmt As Double
        Dim UnitQty As Double
        Dim Vch_No, narrdescp, narrdata, qry, grpnt, grptyp As String
        Dim amt, rate As String
        Dim x, xmst As Integer
        Dim jvno, jvjdt, prdcode As Integer
        Dim Ent_No, vouno, msg As String
        Dim div_code, debtamt, crdtamt As Integer
        Dim prd_code As Integer
        Dim tr As Integer
        Dim jvst, jvjdtst As String
        Dim Tranamt As Double

        Dim f, s, xt, vatapp As Integer
        Dim str As String
        Dim lcnt As Integer
        Dim pendqty As Double
        Dim billby As Integer
        Dim billrcd As Integer
        Dim rtnno, grpmin As String
        Dim rtnqty As Double
        Dim trnflg, disentryywise, currmyr, curmyr As String
        Dim currmy, advntyr, advntmon, balst As String
        Dim grpinv, grppo, checkinv As String
        Dim virtuamt As Double
        Dim comncd, itmstat, billcheckstorageid As Integer
        Dim sel_qty As Double
        Dim itmstr() As String
        Dim issunitqt As Double
        Dim sel_unitqty As Double
        Dim selitmdcd As Integer
        Dim slcstr As String
        Dim res As Integer
        Dim unitapp As String
        Dim discrate As Double
        Dim r, pndminst, MinEntno As String
        Dim min_type As String = ""
        Dim purgypno, gypno, purgyentno, gyentno As Integer
        Dim issueentno, issueno, iitmcd As Integer
        Dim rgppono() As String
        Dim issuentno, issiitmcd, issuenotr As Integer
        Dim issunotr As Double
        Dim srr() As String
        Dim unitdcd As Integer
        Dim iitmst As String
        Dim ientno, ipono, ipoentno As Integer
        Dim supp_name, supp_add As String
        Dim rrecqty As Double
        Dim redcmd As String
        Dim recexe As Integer
        Dim sqlcmd As SqlCommand
        Dim chkAmount As Integer

        ' CmdCommit carries every write below, so the header, lines and linked updates commit or
        ' roll back together. Reads made through cn are not part of this transaction.
        If ConCommit.State = ConnectionState.Closed Then
            ConCommit.Open()
        End If
        trans = ConCommit.BeginTransaction()
        CmdCommit.Transaction = trans
        Try
            ' Stored in the IToI column as the text "1" or "0".
            If cbimtoimvat.Checked = True Then
                sqldtb = "1"
            Else
                sqldtb = "0"
            End If
            ' Any cmbtype text other than these four leaves min_type empty, and an empty MINType
            ' is then saved.
            If cmbtype.Text = "Purchase Order" Then
                min_type = "P"
            ElseIf cmbtype.Text = "Gate Pass" Then
                min_type = "G"
            ElseIf cmbtype.Text = "Direct" Then
                min_type = "D"
            ElseIf cmbtype.Text = "Direct Stock" Then
                min_type = "J"
            End If
            ' An empty supplier leaves supncode at 0. For a name with no ledger row, Read returns
            ' False and GetInt64 throws, so the Catch below rolls back and reports the error.
            If Gridtxtsupplier.TextBox1.Text = "" Then
            Else
                cmd = New SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
                cmd.Parameters.AddWithValue("@lednme", Gridtxtsupplier.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                dr.Read()
                supncode = dr.GetInt64(0)
                cn.Close()
            End If
            If gridtxtrecevby.TextBox1.Text = "" Then
            Else

                ' Works the same way as the supplier lookup: an empty name keeps 0, and an unknown
                ' name throws into the Catch.
                cmd = New SqlCommand("select empid from mstemp where empnm=@empnm", cn)
                cmd.Parameters.AddWithValue("@empnm", gridtxtrecevby.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader

                dr.Read()
                employpcode = dr.GetInt64(0)
                cn.Close()
            End If
            ' mstid is read as Int32 here, but cdled and empid above are read as Int64. A column
            ' of another type would throw on the Get call.
            If cmbcomd.Text = "" Then
                comncd = 0
            Else

                cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid ", cn)
                cmd.Parameters.AddWithValue("@name", cmbcomd.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                dr.Read()
                comncd = dr.GetInt32(0)
                cn.Close()
            End If

            ' A row that has a received quantity (column 22) and a rate (column 24) must also have
            ' an amount (column 36) above zero, unless column 52 holds "A". For example, qty 5,
            ' rate 10, amount 0 and flag "" stops the save and puts the cursor on the amount cell.
            ' Nothing has been written at this point.
            n = 0
            For gd = 1 To MSF.Rows - 1

                If Val(MSF.TextMatrix(gd, 22)) > 0 Then

                    If Val(MSF.TextMatrix(gd, 24)) > 0 Then

                        If Val(MSF.TextMatrix(gd, 36)) <= 0 Then
                            If Not MSF.TextMatrix(gd, 52).ToString = "A" Then
                                MsgBox("you can't insert the Record Because, Amount Must Greater Than Zero", MsgBoxStyle.Information, MsgTitle)
                                MSF.Row = gd
                                MSF.Col = 36
                                SetTextBox()
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            Next
            sql = "SELECT TrnMIN.CdMINNo,TrnMIN.Series FROM TrnMIN INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed where MstLedger.LedNmE=@LedNmE and TrnMIN.IsEditDel='C' And TrnMIN.BranchNo='" & branchno.ToString & "'"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNmE", Gridtxtsupplier.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            While dr.Read()
                If dr.GetInt64(0) = txtminno.Text.Trim And dr.GetString(1) = Replace(gridtxtseries.TextBox1.Text, " ", "", 1) Then
                    fl = 1
                    Exit While
                End If
            End While
            cn.Close()
            If fl = 0 Then
                ' sd1 and tpr get 21 slots each, but only slots 0 to 13 are bound to Tp1..Tp14 and
                ' Ta1..Ta14 later. The loop just restates the zeros that ReDim already gives.
                ReDim sd1(0 To 20), tpr(0 To 20)
                xt = 0
                For s = 1 To 14 Step 1
                    sd1(xt) = 0
                    tpr(xt) = 0
                    xt = xt + 1
                Next

                For s = 1 To MSFTax.Rows - 1 Step 1

                    ' Column 7 of the tax grid holds a 1-based slot. A row with slot 3 fills index
                    ' 2, so column 3 goes to Tp3 and column 4 goes to Ta3. Slot 0 or a slot above
                    ' 21 throws IndexOutOfRange into the Catch.
                    xt = MSFTax.TextMatrix(s, 7)

                    sd1(xt - 1) = MSFTax.TextMatrix(s, 3)
                    tpr(xt - 1) = MSFTax.TextMatrix(s, 4)

                Next s
                ' The header and item checks only look at the first grid row. Later rows are
                ' filtered by the save condition in the row loop.
                If txtminno.Text = "" Then
                    Dim Message As String
                    Message = "Please Enter The MIN No !!"
                    MsgBox(Message, MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    txtminno.Focus()
                    Exit Sub
                End If
                If Gridtxtsupplier.TextBox1.Text = "" Then
                    Dim Message As String
                    Message = "Please Enter The Supplier Name !!"
                    MsgBox(Message, MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    Gridtxtsupplier.TextBox1.Focus()
                    Exit Sub
                End If
                If MSF.TextMatrix(1, 4) = "" Then
                    Dim Message As String
                    Message = "Please Enter The Item Name !!"
                    MsgBox(Message, MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    MSF.Row = 1
                    MSF.Col = 4
                    SetATextBox()
                    Exit Sub
                End If
                If MSF.TextMatrix(1, 22) = "" Then
                    Dim Message As String
                    Message = "Please Enter The RecdQty !!"
                    MsgBox(Message, MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    MSF.Row = 1
                    MSF.Col = 22
                    SetTextBox()
                    Exit Sub
                End If
                If MSF.TextMatrix(1, 24) = "" Then
                    Dim Message As String
                    Message = "Please Enter The Rate !!"
                    MsgBox(Message, MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    MSF.Row = 1
                    MSF.Col = 24
                    SetTextBox()
                    Exit Sub
                End If
                ' A purchase-order MIN needs at least one PO in the list and at least one of them
                ' checked.
                If cmbtype.Text = "Purchase Order" Then

                    slcstr = CheckedListBox1.Items.Count()
                    If (CDbl(slcstr)) < 1 Then
                        Dim Message As String
                        Message = "Please Atleast One PONo Exits In The CheckListBox !!"
                        MsgBox(Message, MsgBoxStyle.OkOnly, MsgTitle)
                        Gridtxtsupplier.TextBox1.Focus()
                        Exit Sub
                    End If
                    validstr = CheckedListBox1.CheckedItems.Count.ToString
                    If (CDbl(validstr)) = 0 Then
                        MsgBox("Please Select Atleast One PO No for Create A MIN", MsgBoxStyle.OkOnly, MsgTitle)
                        CheckedListBox1.Focus()
                        Exit Sub
                    End If
                End If

                ' Checks again that the EntNo has not been taken. If it has, codegenerate runs
                ' once more. There is no second check after that.
                cmd = New SqlCommand("select EntNo from TrnMIN where EntNo=@EntNo", cn)
                cmd.Parameters.AddWithValue("@EntNo", txtcode.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read() Then
                    cn.Close()
                    codegenerate()
                End If

                cn.Close()

                series = ""

                ' Replace starting at position 1 removes every space, so "AB 01" is stored as
                ' "AB01".
                series = Replace(gridtxtseries.TextBox1.Text, " ", "", 1)

                ' Ta15 and TotAmt both receive the net amount. The fixed columns IsEditDel 'C' and
                ' Data 'MIN' mark the header as active, which is what the duplicate check above
                ' searches for.
                CmdCommit.CommandText = "insert into TrnMIN(EntNo,Series,CdMINNo,MINType,CdComd,MINDt,IToI,CdSupplier,Address,TransNm,VehicleNo,LRNo," _
                & "BillNo,BillDt,ChlnNo,ChlnDt,GetEntNo,GetEntDt,Tp1,Ta1," _
                & "Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6," _
                & "Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11," _
                & "Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,Remks,CdReceivedBy,Amt,TotAmt,CdUser,Host,IsEditDel,Data,AssVal,RndOff,Branchno,Expenses) " _
                & "values(@EntNo,@Series,@CdMINNo,@MINType,@CdComd,@MINDt,@IToI,@CdSupplier,@Address,@TransNm,@VehicleNo,@LRNo," _
                & "@BillNo,@BillDt,@ChlnNo,@ChlnDt,@GetEntNo,@GetEntDt,@Tp1,@Ta1," _
                & "@Tp2,@Ta2,@Tp3,@Ta3,@Tp4,@Ta4,@Tp5,@Ta5,@Tp6,@Ta6," _
                & "@Tp7,@Ta7,@Tp8,@Ta8,@Tp9,@Ta9,@Tp10,@Ta10,@Tp11,@Ta11," _
                & "@Tp12,@Ta12,@Tp13,@Ta13,@Tp14,@Ta14,@Ta15,@Remks,@CdReceivedBy,@Amt,@TotAmt,@CdUser,@Host,@IsEditDel,@Data,@AssVal,@RndOff,@Branchno,@Expenses)"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@Series", series)
                CmdCommit.Parameters.AddWithValue("@CdMINNo", txtminno.Text)
                CmdCommit.Parameters.AddWithValue("@MINType", min_type.ToString)
                CmdCommit.Parameters.AddWithValue("@CdComd", comncd.ToString)
                ' An empty masked date trims to "/  /" and is stored as NULL. Any other text is
                ' reformatted before it is sent.
                CmdCommit.Parameters.AddWithValue("@MINDt", IIf(mtbmindate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbmindate.Text, "dd/mmm/yyyy")))
                CmdCommit.Parameters.AddWithValue("@IToI", sqldtb.ToString)
                CmdCommit.Parameters.AddWithValue("@CdSupplier", supncode.ToString)
                CmdCommit.Parameters.AddWithValue("@Address", txtsupplieradd.Text)
                CmdCommit.Parameters.AddWithValue("@TransNm", txttransname.Text)
                CmdCommit.Parameters.AddWithValue("@VehicleNo", txtvehicleno.Text)
                CmdCommit.Parameters.AddWithValue("@LRNo", txtlrno.Text)
                CmdCommit.Parameters.AddWithValue("@BillNo", txtbillno.Text.Trim)
                CmdCommit.Parameters.AddWithValue("@BillDt", IIf(mtbbilldate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbbilldate.Text, "dd/mmm/yyyy")))
                CmdCommit.Parameters.AddWithValue("@ChlnNo", txtchlnno.Text)
                CmdCommit.Parameters.AddWithValue("@ChlnDt", IIf(mtbchlndate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbchlndate.Text, "dd/mmm/yyyy")))
                CmdCommit.Parameters.AddWithValue("@GetEntNo", txtgateentryno.Text)
                CmdCommit.Parameters.AddWithValue("@GetEntDt", IIf(mtbgateentrydate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbgateentrydate.Text, "dd/mmm/yyyy")))
                ' Binds Tp1..Tp14 from sd1 and Ta1..Ta14 from tpr. The index tx runs from 0 and
                ' the parameter suffix is tx + 1.
                For tx As Integer = 0 To 13
                    CmdCommit.Parameters.AddWithValue("@Tp" & (tx + 1).ToString, sd1(tx).ToString)
                    CmdCommit.Parameters.AddWithValue("@Ta" & (tx + 1).ToString, tpr(tx).ToString)
                Next
                CmdCommit.Parameters.AddWithValue("@Ta15", txtnetamt.Text)
                CmdCommit.Parameters.AddWithValue("@Remks", txtremarks.Text)
                CmdCommit.Parameters.AddWithValue("@CdReceivedBy", employpcode.ToString)
                CmdCommit.Parameters.AddWithValue("@Amt", txtamount.Text)
                CmdCommit.Parameters.AddWithValue("@TotAmt", txtnetamt.Text)
                CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString)
                CmdCommit.Parameters.AddWithValue("@Host", host1.ToString)
                CmdCommit.Parameters.AddWithValue("@IsEditDel", "C")
                CmdCommit.Parameters.AddWithValue("@Data", "MIN")
                CmdCommit.Parameters.AddWithValue("@AssVal", txtassval.Text)
                CmdCommit.Parameters.AddWithValue("@RndOff", txtrndoff.Text)
                CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
                CmdCommit.Parameters.AddWithValue("@Expenses", txtExpenses.Text)
                CmdCommit.Connection = ConCommit
                ' res is assigned again by the line insert and by the later updates. The message
                ' after the commit reports whichever statement set it last.
                res = CmdCommit.ExecuteNonQuery()

                ' Clears the issue quantities of any TrnMINL rows already under this EntNo. The
                ' same update runs again after the lines are inserted.
                CmdCommit.CommandText = "Update TrnminL set Issueunitqty=0,Purchissueqty=0,issueqty=0,issqty=0 Where Entno=@EntNo"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Connection = ConCommit
                x = CmdCommit.ExecuteNonQuery()

                ' Rebuilds tempdb.dbo.T5 from the active return gate passes ('C', GPTyp 'R')
                ' together with their series and GPNo. The row loop reads return quantities from
                ' T5 through cn.
                If cmbtype.Text = "Gate Pass" Then
                    sql = "IF EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES " & _
                       "WHERE TABLE_NAME = 'T5') DROP TABLE T5"
                    commexe(sql, "tempdb")
                    sql = "SELECT TrnGPRL.*, TrnGPR.Series AS Series, TrnGPR.GPNo AS GPNo " & _
                            "FROM TrnGPR INNER JOIN TrnGPRL ON TrnGPR.EntNo = TrnGPRL.EntNo " & _
                            "WHERE (TrnGPR.IsEditDel = 'C') AND (TrnGPR.GPTyp = 'R') "
                    sql = "select * into tempdb.dbo.T5 from (" & sql & ") DERIVEDTBL"
                    commexe(sql, "")
                End If

                Dim cnt As Integer = 0
                ' Every grid row is visited. Rows without an item name get no lookups or inserts,
                ' but they still count toward cnt.
                For q As Integer = 1 To MSF.Rows - 1
                    pendqty = Val(MSF.TextMatrix(q, 18)) - Val(MSF.TextMatrix(q, 22))
                    ' Keeps the pending quantity from column 46 and writes it back as a number, so
                    ' an empty cell becomes "0". That value is sent as PendingMIN and PendMIN1.
                    pendqty = Val(MSF.TextMatrix(q, 46))
                    MSF.TextMatrix(q, 46) = pendqty.ToString

                    ' Column 10 gives CdUnit. When the name matches no UNIT row, the HasRows check
                    ' leaves unitdcd at the value from the previous grid row.
                    If Not MSF.TextMatrix(q, 10) = "" Then
                        cmd = New SqlCommand("select mstid from mstgen where MStName = 'UNIT' and name = @name", cn)
                        cmd.Parameters.AddWithValue("@name", MSF.TextMatrix(q, 10))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        dr.Read()
                        If dr.HasRows Then
                            unitdcd = dr.GetInt32(0)
                        End If
                        cn.Close()
                    Else
                        unitdcd = 0
                    End If

                    ' Column 6 gives CdPurUnit. Unlike the lookup above it has no HasRows check,
                    ' so an unknown name throws into the Catch.
                    If Not MSF.TextMatrix(q, 6) = "" Then
                        cmd = New SqlCommand("select mstid from mstgen where MStName = 'UNIT' and name = @name", cn)
                        cmd.Parameters.AddWithValue("@name", MSF.TextMatrix(q, 6))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        dr.Read()
                        billcheckstorageid = dr.GetInt32(0)
                        cn.Close()
                    Else
                        billcheckstorageid = 0
                    End If

                    ' Column 14 gives the location code. An empty cell saves 0, and an unknown
                    ' name throws.
                    If Not MSF.TextMatrix(q, 14) = "" Then
                        cmd = New SqlCommand("select mstid from mstgen where MStName = 'LOCATION' and name = @name", cn)
                        cmd.Parameters.AddWithValue("@name", MSF.TextMatrix(q, 14))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        dr.Read()
                        billrcd = dr.GetInt32(0)
                        cn.Close()
                    Else
                        billrcd = 0
                    End If

                    If Not MSF.TextMatrix(q, 4) = "" Then

                        cmd = New SqlCommand("select CdItem from MstItm where ItemNme=@ItemNme", cn)
                        cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(q, 4))
                        cn.Close()
                        cn.Open()

                        dr = cmd.ExecuteReader
                        dr.Read()
                        itmdcd = dr.GetInt64(0)

                        ' Rows not flagged "A" are always saved. An "A" row is saved only when
                        ' column 12 plus column 22 is above zero; for example, 0 + 0 skips it. The
                        ' flag is stored as IsEditDel 'A' or 'C'.
                        If Val(MSF.TextMatrix(q, 12)) + Val(MSF.TextMatrix(q, 22)) > 0 Or MSF.TextMatrix(q, 52).ToString <> "A" Then
                            grpmin = ""
                            If MSF.TextMatrix(q, 52).ToString = "A" Then
                                grpmin = "A"
                            Else
                                grpmin = "C"
                            End If

                            CmdCommit.CommandText = "insert into TrnMINL(EntNo,CdItem,CdPurUnit,PurQty,CdUnit,UnitQty,CdLocation,CdPONo," _
        & "POQty,ChlnQty,RecdQty,Rate,DisPer,DisAmt,VatPer,VatAmt,AVatPer,AVatAmt,Amount,IsEditDel,PendingMIN,Data,POEntNo,NewRate,OldRate, min_dt) " _
        & " values(@EntNo,@CdItem,@CdPurUnit,@PurQty,@CdUnit,@UnitQty,@CdLocation,@CdPONo,@POQty,@ChlnQty,@RecdQty,@Rate,@DisPer,@DisAmt,@VatPer,@VatAmt,@AVatPer,@AVatAmt,@Amount,@IsEditDel,@PendingMIN,@Data,@POEntNo,@NewRate,@OldRate,@min_dt)"
                            CmdCommit.Parameters.Clear()
                            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                            CmdCommit.Parameters.AddWithValue("@CdItem", Convert.ToString(dr.GetInt64(0)))
                            CmdCommit.Parameters.AddWithValue("@CdPurUnit", billcheckstorageid.ToString)
                            CmdCommit.Parameters.AddWithValue("@PurQty", MSF.TextMatrix(q, 8))
                            CmdCommit.Parameters.AddWithValue("@CdUnit", unitdcd.ToString)
                            ' Both values come from column 22. UnitQty keeps two decimals and
                            ' RecdQty keeps three, so 2.3456 is saved as 2.35 and 2.346.
                            CmdCommit.Parameters.AddWithValue("@UnitQty", Format(Val(MSF.TextMatrix(q, 22)), "0.00"))
                            CmdCommit.Parameters.AddWithValue("@CdLocation", billrcd.ToString)
                            CmdCommit.Parameters.AddWithValue("@CdPONo", MSF.TextMatrix(q, 16))
                            CmdCommit.Parameters.AddWithValue("@POQty", MSF.TextMatrix(q, 18))
                            CmdCommit.Parameters.AddWithValue("@ChlnQty", MSF.TextMatrix(q, 20))
                            CmdCommit.Parameters.AddWithValue("@RecdQty", Format(Val(MSF.TextMatrix(q, 22)), "0.000"))
                            CmdCommit.Parameters.AddWithValue("@Rate", MSF.TextMatrix(q, 24))
                            CmdCommit.Parameters.AddWithValue("@DisPer", MSF.TextMatrix(q, 26))
                            CmdCommit.Parameters.AddWithValue("@DisAmt", MSF.TextMatrix(q, 28))
                            CmdCommit.Parameters.AddWithValue("@VatPer", MSF.TextMatrix(q, 30))
                            CmdCommit.Parameters.AddWithValue("@VatAmt", MSF.TextMatrix(q, 32))
                            CmdCommit.Parameters.AddWithValue("@AVatPer", MSF.TextMatrix(q, 38))
                            CmdCommit.Parameters.AddWithValue("@AVatAmt", MSF.TextMatrix(q, 34))
                            CmdCommit.Parameters.AddWithValue("@Amount", MSF.TextMatrix(q, 36))
                            CmdCommit.Parameters.AddWithValue("@IsEditDel", grpmin.ToString)
                            CmdCommit.Parameters.AddWithValue("@PendingMIN", MSF.TextMatrix(q, 46))
                            CmdCommit.Parameters.AddWithValue("@Data", "MIN")
                            CmdCommit.Parameters.AddWithValue("@POEntNo", MSF.TextMatrix(q, 50))
                            ' A rate cell showing "NaN" is stored as 0.00. OldRate always takes
                            ' the entered rate from column 24.
                            CmdCommit.Parameters.AddWithValue("@NewRate", IIf(MSF.TextMatrix(q, 51) = "NaN", "0.00", MSF.TextMatrix(q, 51)))
                            CmdCommit.Parameters.AddWithValue("@OldRate", MSF.TextMatrix(q, 24))
                            CmdCommit.Parameters.AddWithValue("@min_dt", IIf(mtbmindate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbmindate.Text, "dd/mmm/yyyy")))
                            CmdCommit.Connection = ConCommit
                            res = CmdCommit.ExecuteNonQuery()
                            ' Earlier lines of this entry were already switched to 'JV', so only
                            ' the line just inserted still matches data='MIN'. It takes the
                            ' received quantity as both approved quantities.
                            If cmbtype.Text = "Direct Stock" Then
                                CmdCommit.CommandText = " Update TrnMINL set data='JV', ApprovedQty=@ApprovedQty,AppUnitQty=@AppUnitQty where entno=@entno and data='MIN'"
                                CmdCommit.Parameters.Clear()
                                CmdCommit.Parameters.AddWithValue("@ApprovedQty", Format(Val(MSF.TextMatrix(q, 22)), "0.00"))
                                CmdCommit.Parameters.AddWithValue("@AppUnitQty", Format(Val(MSF.TextMatrix(q, 22)), "0.00"))
                                CmdCommit.Parameters.AddWithValue("@entno", txtcode.Text)
                                CmdCommit.Connection = ConCommit
                                res = CmdCommit.ExecuteNonQuery()
                            End If

                            ' Column 16 holds the series and PO number separated by a space. "AB
                            ' 12" sets minstatus on series AB, PO 12, and a non-numeric second
                            ' part throws into the Catch.
                            If cmbtype.Text = "Purchase Order" Then
                                '-----------as on 18-06-2007 updtae
                                itmstr = MSF.TextMatrix(q, 16).Split(" ")
                                '-------------their this above item string taken
                                CmdCommit.CommandText = "update trnpurchaseorder set minstatus=1 where series=@series and cdpono=" & Convert.ToInt64(itmstr(1)) & ""
                                CmdCommit.Parameters.Clear()
                                CmdCommit.Parameters.AddWithValue("@series", itmstr(0))
                                CmdCommit.Connection = ConCommit
                                res = CmdCommit.ExecuteNonQuery()
                            End If

                            lcnt = CInt(CheckedListBox1.Items.Count.ToString)
                            ' For a gate pass, column 16 holds the series and GP number separated
                            ' by "-". If several T5 rows match, the last one read supplies the
                            ' return quantity and entry. If none match, both keep their values
                            ' from an earlier row.
                            If cmbtype.Text = "Gate Pass" Then
                                pndminst = ""
                                rtnno = ""
                                srr = MSF.TextMatrix(q, 16).ToString.Split("-")
                                cmd = New SqlCommand("SELECT RtnQty,entno FROM tempdb.dbo.t5 where cditem=@cditem AND (Series = @Series) AND (GPNo = @GPNo)", cn)
                                cmd.Parameters.AddWithValue("@cditem", CStr(itmdcd))
                                cmd.Parameters.AddWithValue("@Series", srr(0).ToString)
                                cmd.Parameters.AddWithValue("@GPNo", srr(1).ToString.Trim)
                                cn.Close()
                                cn.Open()
                                dr = cmd.ExecuteReader
                                If dr.HasRows Then
                                    While dr.Read()
                                        issunotr = CDbl(dr(0))
                                        issuentno = CInt(dr(1))
                                    End While
                                End If
                                cn.Close()

                                ' The line stays pending ("YES") while the quantity in column 18
                                ' exceeds the received quantity.
                                If Val(MSF.TextMatrix(q, 18)) > Val(MSF.TextMatrix(q, 22)) Then
                                    pndminst = "YES"
                                Else
                                    pndminst = "NO"
                                End If
                                ' Adds this receipt to the stored return quantity. With RtnQty 4
                                ' and 3 received now, it becomes 7 and MinStus is set to 1.
                                CmdCommit.CommandText = "update Trngprl set RtnQty='" & (issunotr + (Val(MSF.TextMatrix(q, 22)))) & "', PndStus='" & pndminst & "', MinStus=1 where entno='" & issuentno & "' and cditem='" & itmdcd & "' "
                                CmdCommit.Connection = ConCommit
                                CmdCommit.ExecuteNonQuery()
                            End If
                            ' Each saved line of every type except Gate Pass also goes through
                            ' Stockcalculate, with the values from columns 2, 12 and 22.
                            If Not cmbtype.Text = "Gate Pass" Then
                                '*************************Start Stock Insertion*********************
                                Call Stockcalculate("INW", "I", MSF.TextMatrix(q, 2), Val(MSF.TextMatrix(q, 12)), Val(MSF.TextMatrix(q, 22)), 0, 0)
                                '*************************Ende Stock Insertion*********************
                            End If

                        End If
                    End If

                    cnt += 1

                    ' This runs for every grid row with a PO reference and an item name, including
                    ' rows skipped by the quantity check above.
                    If Not cmbtype.Text = "Gate Pass" And Not MSF.TextMatrix(q, 16) = "" And Not MSF.TextMatrix(q, 4) = "" Then
                        rgppono = MSF.TextMatrix(q, 16).Split(" ")

                        ' The PO line is found by the PO entry number in column 50 and by the item
                        ' code looked up for this row. Its pending quantity is then set from
                        ' column 46.
                        redcmd = " Update TrnPOL set TrnPOL.PendMIN1 = '" & Val(MSF.TextMatrix(q, 46)).ToString & "', TrnPOL.Status='Y' where TrnPOL.EntNo = @EntNo AND TrnPOL.CdItem = '" & itmdcd.ToString & "'"
                        CmdCommit.CommandText = redcmd
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@EntNo", MSF.TextMatrix(q, 50))
                        CmdCommit.Connection = ConCommit
                        recexe = CmdCommit.ExecuteNonQuery()

                        cmd = New SqlCommand()
                        ' The PO line was just updated inside the open transaction on ConCommit.
                        ' Reading at read-uncommitted level on cn lets this query see that row
                        ' instead of waiting on the transaction's lock. A NULL RRecQty reads as 0.
                        cmd.CommandText = "Set Transaction Isolation Level Read Uncommitted Select Trnpol.RRecQty from Trnpol where TrnPOL.EntNo = @EntNo AND TrnPOL.CdItem = '" & itmdcd.ToString & "'"
                        cmd.Parameters.AddWithValue("@EntNo", MSF.TextMatrix(q, 50))
                        cmd.Connection = cn
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader

                        If dr.Read Then
                            rrecqty = IIf(IsDBNull(dr(0)), 0, dr(0))
                        End If

                        ' Running received total: with 10 already received and 4 received now,
                        ' RRecQty becomes 14.
                        rrecqty = rrecqty + Val(MSF.TextMatrix(q, 22))


                        CmdCommit.CommandText = " Update TrnPOL set TrnPOL.RRecQty = '" & rrecqty.ToString & "', TrnPOL.Status='Y' where TrnPOL.EntNo = @EntNo AND TrnPOL.CdItem = '" & itmdcd.ToString & "'"
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@EntNo", MSF.TextMatrix(q, 50))
                        CmdCommit.Connection = ConCommit
                        recexe = CmdCommit.ExecuteNonQuery()
                    End If
                Next
                ' Drops the T5 work table once all rows have been processed.
                If cmbtype.Text = "Gate Pass" Then
                    commexe("IF EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES " & _
                     "WHERE TABLE_NAME = 'T5') DROP TABLE T5", "tempdb")
                End If
                ' Derives the unit rates from the stored line values. With Amount 500 and UnitQty
                ' 20, urate is 25; with RecdQty 20 and NewRate 24, NewUrate is 24. Lines with
                ' UnitQty 0 are skipped, so there is no division by zero.
                CmdCommit.CommandText = "update TrnMINL set urate = Amount/UnitQty,NewUrate= RecdQty*NewRate/UnitQty WHERE EntNo = @EntNo And UnitQty <> 0"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()

                ' Runs after every line exists, so the issue quantities of all new lines start at
                ' zero.
                CmdCommit.CommandText = "Update TrnminL set Issueunitqty=0,Purchissueqty=0,issueqty=0,issqty=0 Where Entno=@EntNo"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Connection = ConCommit
                x = CmdCommit.ExecuteNonQuery()

                ' The success message depends on res, which holds the row count of the last
                ' statement that set it.
                trans.Commit()

                If res > 0 Then
                    MsgBox("Record Is Successfully Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
                Else
                    MsgBox("Record Is Not Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            Else
                ' Reached when fl = 1. Nothing has been written, and Finally closes the commit
                ' connection.
                Dim Message As String
                Message = "MIN No Is Already Exist !!!"
                MsgBox(Message, MsgBoxStyle.OkOnly, MsgTitle)
                cn.Close()
                gridtxtseries.TextBox1.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            ' A committed or rolled-back transaction has no Connection, so rollback is only tried
            ' while it is still open. A failed rollback is reported before the general error
            ' message.
            Try
                If Not (trans.Connection Is Nothing) Then
                    trans.Rollback()
                End If
            Catch ex2 As SqlException
                If Not (trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Inserted " & vbCr & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
        Finally
            CmdCommit.Dispose()
            ConCommit.Close()
            trans.Dispose()
        End Try

    End Sub
#End Region

End Class
End Namespace
