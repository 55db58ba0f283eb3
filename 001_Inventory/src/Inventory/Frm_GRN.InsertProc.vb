' Saves a new GRN from the form: one TrnGRN header, an optional TrnGrnJv entry when the passing
' and bill amounts differ, one TrnGRNL link row and a status update for each checked list item, a
' status reset for each unchecked one, and rate updates to TrnMINL rows. Code lookups run first on
' cn, each opening and closing it. Every write goes through CmdCommit on ConCommit inside the
' single transaction Trans, which is begun at the top. A GRN number that the same supplier and
' series already hold in the branch sets f and ends with a rollback before any write. Any
' exception inside the main Try rolls back all writes, and only a full pass reaches Trans.Commit;
' the affected-row counts then decide the message, printing and clearform.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    Private Sub insertproc()

        Dim glcdcst As Integer
        Dim cdregcol As Integer
        Dim glcdcomm As Integer
        Dim glcdsup As Integer
        Dim glcdpreparedby As Integer

        Dim j As Integer
        Dim n As Integer
        Dim sql1 As String
        Dim itoiv As String = ""
        Dim dtbillDt As String = ""
        Dim billtype As String = ""
        Dim dtgrndate As String = ""
        Dim rowcnt As String
        Dim checked As Integer
        Dim str As String
        Dim taxValue(), taxper() As Double

        Dim x As Integer
        Dim k As Integer
        Dim w As Integer

        Dim RevCap As String


        ' Open throws on a connection that is already open, so any leftover open state is closed
        ' first.
        If ConCommit.State <> ConnectionState.Closed Then
            ConCommit.Close()
        End If
        ConCommit.Open()

        ' From here until the Finally, every statement sent through CmdCommit belongs to Trans;
        ' SqlClient refuses to run a command on ConCommit while a transaction is pending unless
        ' the command's Transaction property is set.
        Trans = ConCommit.BeginTransaction

        CmdCommit.Transaction = Trans

        ' f is the duplicate flag: 0 lets the insert go ahead, and the duplicate check below sets
        ' it to 1.
        f = 0

        dtbillDt = VB6.Format(mtbbilldate.Text, "dd/MMM/yyyy")
        dtgrndate = VB6.Format(mtbgrndate.Text, "dd/MMM/yyyy")

        If cbimtoimvat.Checked = True Then
            itoiv = "1"
        Else
            itoiv = "0"
        End If

        ' Any other bill type text leaves billtype empty, so "TAX" is stored as T but a blank box
        ' stores an empty code.
        If cmbbilltype.Text = "TAX" Then
            billtype = "T"
        ElseIf cmbbilltype.Text = "RETAIL" Then
            billtype = "R"
        ElseIf cmbbilltype.Text = "CST" Then
            billtype = "C"
        ElseIf cmbbilltype.Text = "LABOUR" Then
            billtype = "L"
        End If


        ' Each lookup below opens cn itself, so it must start closed.
        cn.Close()


        ' An empty party name skips the lookup and leaves glcdsup at 0; only the first matching
        ' ledger row is read, and GetInt64 needs a bigint column.
        If gridtxtpartynm.TextBox1.Text = "" Then
        Else
            cmd = New SqlClient.SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
            cmd.Parameters.AddWithValue("@lednme", gridtxtpartynm.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                glcdsup = dr.GetInt64(0)
            End If
            cn.Close()
        End If

        ' Same pattern as the supplier lookup; glcdpreparedby stays 0 when the name is empty or
        ' has no match.
        If gridtxtpreparedby.TextBox1.Text = "" Then
        Else
            cmd = New SqlClient.SqlCommand("select empid from mstemp where empnm=@empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", gridtxtpreparedby.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                glcdpreparedby = dr.GetInt64(0)
            End If
            cn.Close()
        End If


        glcdcomm = 0

        ' A commodity with no match in mstgen also leaves glcdcomm at 0; GetInt32 here needs an
        ' int column, unlike the bigint reads above.
        If cmbcomd.Text = "" Then
            glcdcomm = 0
        Else
            cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid ", cn)
            cmd.Parameters.AddWithValue("@name", cmbcomd.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                glcdcomm = dr.GetInt32(0)
            End If
            cn.Close()
        End If


        ' A blank head leaves glcdcst at 0, which is then written unquoted into PurHead.
        If CmbGrnHd.Text.Trim.Length > 0 Then
            sql = "select cdled from mstledger where lednme='" & CmbGrnHd.SelectedItem & "' and accty='PB'"
            glcdcst = CmdExeScalar(sql, "")

        End If


        ' cdregcol stays 0 when the register column text has no match.
        sql = "select MstId from mstgen where MStName = 'REGCOLOUM' and name = @name"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@name", GridtxtRegCol.TextBox1.Text)

        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cdregcol = dr.GetInt32(0)
        End If
        cn.Close()

        ' Lists every current ('C') GRN of this supplier in the branch; the loop below compares
        ' each one with the entered number and series.
        sql = "SELECT TrnGRN.CdGRNNo, TrnGRN.Series FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed where MstLedger.LedNmE = @LedNme And TrnGRN.IsEditDel='C' And TrnGRN.BranchNo='" & branchno.ToString & "'"

        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNme", gridtxtpartynm.TextBox1.Text.Trim)

        cn.Open()
        dr = cmd.ExecuteReader

        While dr.Read

            ' AndAlso skips the rest for a blank GRN number. Otherwise the Long-to-text comparison
            ' converts the text to a number, so non-numeric text throws InvalidCastException here,
            ' before the main Try. And evaluates the series test even when the numbers differ.
            If txtgrnno.Text.Trim <> "" AndAlso dr.GetInt64(0) = txtgrnno.Text.Trim And dr.GetString(1) = gridtxtseries.TextBox1.Text Then
                f = 1
                Exit While
            End If

        End While

        cn.Close()

        ' Only f = 0 reaches the writes; the duplicate case is handled by the Else at the bottom.
        If f = 0 Then

            Try


                ' Slots 0 to 20 exist, but only 0 to 13 reach the database, as Tp1/Ta1 through
                ' Tp14/Ta14.
                ReDim taxValue(20)
                ReDim taxper(20)

                ' Clears slots 0 to 13. ReDim has already zeroed them here, but the same loop runs
                ' again before the JV insert, where the arrays are reused.
                x = 0
                k = 1
                Do While k <= 14
                    taxValue(x) = 0
                    taxper(x) = 0
                    x = x + 1

                    k = k + 1
                Loop


                ' MSFTax column 7 holds a 1-based slot number: a row with 3 there puts its column
                ' 3 value in taxValue(2) and its column 4 value in taxper(2), which become Tp3 and
                ' Ta3. An empty or zero slot makes the conversion or the index throw, and the
                ' Catch rolls everything back.
                For k = 1 To MSFTax.Rows - 1
                    x = MSFTax.get_TextMatrix(k, 7)
                    taxValue((x - 1)) = MSFTax.get_TextMatrix(k, 3)
                    taxper((x - 1)) = MSFTax.get_TextMatrix(k, 4)
                Next

                ' These checks sit inside the Try after the transaction is open. Exit Sub still
                ' runs the Finally, which closes ConCommit, and closing a connection rolls back
                ' its pending transaction.
                If txtgrnno.Text = "" Then
                    MsgBox("Please Enter The GRN No !!", , MsgTitle)
                    cn.Close()

                    txtgrnno.Focus()
                    Exit Sub
                End If
                If gridtxtpartynm.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Party Name !!", , MsgTitle)
                    cn.Close()

                    gridtxtpartynm.TextBox1.Focus()
                    Exit Sub

                End If
                ' rowcnt and str are Strings, so the tests against 1 and 0 convert them back to
                ' numbers. The list must hold at least one item and have at least one of them
                ' checked.
                rowcnt = (CheckedListBox1.Items.Count)

                If rowcnt < 1 Then
                    MsgBox("Please Atleast One Number Exits In The CheckListBox !!", , MsgTitle)
                    gridtxtpartynm.TextBox1.Focus()
                    Exit Sub
                Else

                    checked = (CheckedListBox1.CheckedItems.Count)

                    str = checked.ToString()

                    If str = 0 Then
                        MsgBox("Please Atleast Check One Number for Create A GRN", , MsgTitle)
                        CheckedListBox1.Focus()
                        Exit Sub

                    End If


                End If


                ' When txtcode's entry number already exists in TrnGRN, codegenerate is called;
                ' the header insert reads txtcode.Text only after this check.
                cmd = New SqlClient.SqlCommand("select EntNo from TrnGRN where EntNo=@EntNo", cn)
                cmd.Parameters.AddWithValue("@EntNo", txtcode.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    cn.Close()
                    codegenerate()
                End If


                cn.Close()


                ' f1 becomes 1 at the first data row with a positive column 34, and the range
                ' stops at Rows - 2 to skip the trailing blank row. With no data rows the loop
                ' never runs and f1 keeps its earlier value.
                For j = 1 To MSF.Rows - 2
                    If Val(MSF.get_TextMatrix(j, 34)) > 0 Then
                        f1 = 1
                        Exit For
                    Else
                        f1 = 0
                    End If
                Next


                If f1 = 1 Then
                    ' The next rejection number is one above the highest current one, compared as
                    ' integers, among GRNs dated within MstCmp's Per1 to Per2 range, so a highest
                    ' value of "41" gives "42".
                    sql = "SELECT TOP 1 TrnGRN.RejectionNo FROM TrnGRN CROSS JOIN MstCmp WHERE     (TrnGRN.IsEditDel = 'C') AND (TrnGRN.GRNDt BETWEEN MstCmp.Per1 AND MstCmp.Per2) ORDER BY CONVERT(integer, TrnGRN.RejectionNo) DESC"
                    Try
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cn.Close()
                        cn.Open()

                        Dim lastRejectionNo As String = Convert.ToString((cmd.ExecuteScalar()))
                        ' No matching row makes ExecuteScalar return Nothing or DBNull, and
                        ' Convert.ToString turns both into "", so numbering starts at 1.
                        If lastRejectionNo = "" Then
                            rejectionno = "1"
                        Else
                            rejectionno = Convert.ToString((Convert.ToInt32(lastRejectionNo) + 1))
                        End If

                        cn.Close()
                    Catch ex As Exception

                        ' Rethrows to the outer Catch so that the whole transaction rolls back.
                        Throw
                    End Try

                    cn.Close()
                Else
                    ' With no positive column 34 in any row, the GRN is stored with rejection
                    ' number 0.
                    rejectionno = "0"

                End If


                ' Any selection other than Revenue or Capital is stored as a single space.
                Select Case cmbRevCap.SelectedItem
                    Case "Revenue"
                        RevCap = "R"
                    Case "Capital"
                        RevCap = "C"
                    Case Else
                        RevCap = " "
                End Select

                '---------------------------
                'TRNGRN INSERT
                '---------------------------

                sql1 = "insert into TrnGRN " & _
                "(EntNo,Series,CdGRNNo,CdComd,GRNDt,IToI,CdSupplier,BillNo,BillDt," & _
                "Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,Remks,CdPreparedBy," & _
                "Amt,TotAmt,CdUser,Host,IsEditDel,Data,AssVal,RndOff,PassingAmt,BillType,RegCol,Branchno,RejectionNo,RevCap,Expenses,ExcAmount,ModvateType,ModvateAmt,BillAmt,BillAmtRemak,GrnHead,PurHead,TrfStatus) "


                ' A masked date left blank reads "/  /" after Trim and goes in as NULL; otherwise
                ' the text is reformatted and quoted. Tax slot i feeds Tp(i+1) and Ta(i+1), the
                ' net amount fills both Ta15 and TotAmt, and PurHead takes glcdcst unquoted.
                sql1 = sql1 & " values (@EntNo,@Series,@CdGRNNo,'" & glcdcomm.ToString & "'," & IIf(mtbgrndate.Text.Trim.Equals("/  /"), "NULL", "'" & VB6.Format(mtbgrndate.Text, "dd/mmm/yyyy") & "'") & ",'" & itoiv.ToString & "','" & glcdsup.ToString & "',@BillNo," & IIf(mtbbilldate.Text.Trim.Equals("/  /"), "NULL", "'" & VB6.Format(mtbbilldate.Text, "dd/mmm/yyyy") & "'") & ",'" &
                    taxValue(0).ToString & "','" & taxper(0).ToString & "','" & taxValue(1).ToString & "','" & taxper(1).ToString & "','" & taxValue(2).ToString & "','" & taxper(2).ToString & "','" &
                    taxValue(3).ToString & "','" & taxper(3).ToString & "','" & taxValue(4).ToString & "','" & taxper(4).ToString & "','" & taxValue(5).ToString & "','" & taxper(5).ToString & "','" &
                    taxValue(6).ToString & "','" & taxper(6).ToString & "','" & taxValue(7).ToString & "','" & taxper(7).ToString & "','" &
                    taxValue(8).ToString & "','" & taxper(8).ToString & "','" & taxValue(9).ToString & "','" & taxper(9).ToString & "','" & taxValue(10).ToString & "','" & taxper(10).ToString & "','" &
                    taxValue(11).ToString & "','" & taxper(11).ToString & "','" & taxValue(12).ToString & "','" & taxper(12).ToString & "','" & taxValue(13).ToString & "','" & taxper(13).ToString & "',@Ta15,@Remks,'" & glcdpreparedby.ToString & "'," &
                    "@Amt,@TotAmt,'" & UserCode.ToString & "','" & host1.ToString & "','" & "C" & "','" & "GRN" & "',@AssVal,@RndOff,@PassingAmt,'" & billtype.ToString & "','" & cdregcol.ToString & "','" & branchno.ToString & "','" & rejectionno.ToString & "','" & RevCap & "',@Expenses,@ExcAmount,@ModvateType,'" & ModAmt.ToString & "',@BillAmt,@BillAmtRemak,@GrnHead," & glcdcst & ",'N')"

                CmdCommit.CommandText = sql1
                ' CmdCommit is reused for every statement, so its parameters are cleared before
                ' each new set is added.
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@CdGRNNo", txtgrnno.Text)
                CmdCommit.Parameters.AddWithValue("@BillNo", txtbillno.Text)
                CmdCommit.Parameters.AddWithValue("@Ta15", txtnetamount.Text)
                CmdCommit.Parameters.AddWithValue("@Remks", txtrmks.Text)
                CmdCommit.Parameters.AddWithValue("@Amt", txtamount.Text)
                CmdCommit.Parameters.AddWithValue("@TotAmt", txtnetamount.Text)
                CmdCommit.Parameters.AddWithValue("@AssVal", txtassval.Text)
                CmdCommit.Parameters.AddWithValue("@RndOff", txtrndoff.Text)
                CmdCommit.Parameters.AddWithValue("@PassingAmt", txtpassingamount.Text)
                CmdCommit.Parameters.AddWithValue("@Expenses", txtExpenses.Text)
                CmdCommit.Parameters.AddWithValue("@ExcAmount", txtExcAmount.Text)
                CmdCommit.Parameters.AddWithValue("@ModvateType", Convert.ToString(cmbModvateType.SelectedItem))
                CmdCommit.Parameters.AddWithValue("@BillAmt", TxtBillAmt.Text)
                CmdCommit.Parameters.AddWithValue("@BillAmtRemak", TxtBillAmtRmk.Text)
                CmdCommit.Parameters.AddWithValue("@GrnHead", Convert.ToString(CmbGrnHd.SelectedItem))
                CmdCommit.Connection = ConCommit

                ' p keeps the header's affected-row count for the success test after the Try.
                p = CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()

                ' Runs inside the Try after the header insert, so an exception from it also rolls
                ' back the header.
                Call Insert_TrnLed(glcdsup)

                ' The JV entry is written only when ISGrn_Amt_Diff_Jv is on and the passing and
                ' bill amounts differ. Val treats empty text as 0, so a passing amount of 1000
                ' against a bill of 950 qualifies, and its Ta15 gets 50.00.
                If ISGrn_Amt_Diff_Jv = True And Not Val(txtpassingamount.Text) = Val(TxtBillAmt.Text) Then
                    '---------------------------
                    'TRNGRNJV INSERT
                    '---------------------------

                    x = 0
                    ' The arrays still hold the GRN taxes, so they are zeroed before MSF001
                    ' refills them; any slot that MSF001 does not use then goes in as 0.
                    k = 1
                    Do While k <= 14
                        taxValue(x) = 0
                        taxper(x) = 0
                        x = x + 1

                        k = k + 1
                    Loop


                    ' Uses the same slot scheme as MSFTax, but reads MSF001 through its last row.
                    For k = 1 To MSF001.Rows - 1
                        x = MSF001.get_TextMatrix(k, 7)
                        taxValue((x - 1)) = MSF001.get_TextMatrix(k, 3)
                        taxper((x - 1)) = MSF001.get_TextMatrix(k, 4)
                    Next

                    ' TxtJvNo is split at each dash, so "JV-15" gives series "JV" and number "15";
                    ' text with no dash makes strSplit(1) throw, and the Catch rolls back.
                    Dim strSplit() As String
                    strSplit = TxtJvNo.Text.Split("-")

                    ' CInt turns a missing ledger (Nothing) into 0, which is then stored as the
                    ' JV's CdSupplier.
                    sql = "Set Transaction Isolation Level Read Uncommitted Select CdLed From MstLedger Where LedNme = @LedNme"
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@LedNme", GridtxtAcHd.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    Dim glcdacc As Integer = CInt(cmd.ExecuteScalar())
                    cn.Close()

                    ' The Ta15 difference subtracts the two text boxes as numbers; if either box
                    ' is empty the conversion throws and everything rolls back.
                    CmdCommit.CommandText = "insert into TrnGrnJv " & _
                    "(EntNo,Series,CdJvNo,Grn_EntNo,Date,CdSupplier,AssVal,DiffAmt,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,RndOff,Remks,IsEditDel,CdUser,Host) " & _
                    "values (@JvEntNo,@JvSeries,@CdJvNo,@GrnEntNo, '" & VB6.Format(mtbgrndate.Text, "dd/mmm/yyyy") & "' ,'" & glcdacc & "',@JvAssVal,@DiffAmt,'" & taxValue(0) & "','" & taxper(0) & "','" & taxValue(1) & "','" & taxper(1) & "','" & taxValue(2) & "','" & taxper(2) & "','" & taxValue(3) & "','" & taxper(3) & "', '" & taxValue(4) & "','" & taxper(4) & "','" & taxValue(5) & "','" & taxper(5) & "','" & taxValue(6) & "','" & taxper(6) & "','" & taxValue(7) & "','" & taxper(7) & "','" & taxValue(8) & "','" & taxper(8) & "','" & taxValue(9) & "','" & taxper(9) & "','" & taxValue(10) & "','" & taxper(10) & "', '" & taxValue(11) & "','" & taxper(11) & "','" & taxValue(12) & "','" & taxper(12) & "','" & taxValue(13) & "','" & taxper(13) & "','" & VB6.Format((txtpassingamount.Text - TxtBillAmt.Text), "0.00") & "',@JvRndOff,@Remks,'C','" & UserCode & "','" & host1 & "')"
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@JvEntNo", TxtJvEntNo.Text)
                    CmdCommit.Parameters.AddWithValue("@JvSeries", strSplit(0))
                    CmdCommit.Parameters.AddWithValue("@CdJvNo", strSplit(1))
                    CmdCommit.Parameters.AddWithValue("@GrnEntNo", txtcode.Text)
                    CmdCommit.Parameters.AddWithValue("@JvAssVal", TxtJvAmt.Text)
                    CmdCommit.Parameters.AddWithValue("@DiffAmt", TxtJvDiffAmt.Text)
                    CmdCommit.Parameters.AddWithValue("@JvRndOff", LblJvRndOff.Text)
                    CmdCommit.Parameters.AddWithValue("@Remks", TxtJvRmk.Text)

                    CmdCommit.Connection = ConCommit

                    p = CmdCommit.ExecuteNonQuery()
                    CmdCommit.Parameters.Clear()

                End If

                '---------------------------
                'TRNGRNL INSERT
                '---------------------------
                checked = (CheckedListBox1.Items.Count)


                ' w is the full item count, so unchecked items are visited too and have their
                ' status reset to '0'; the n <= w test below always holds inside this range.
                w = checked.ToString()


                Dim strIcEntNo As String
                Dim strSplitIC() As String
                Dim strSplitMIL() As String

                ' Work orders link to TrnTender by order number; every other commodity links to
                ' TrnInspection by a series and number taken from the item text.
                If cmbcomd.Text = "WORK ORDER" Then

                    For n = 0 To w - 1

                        If n <= w Then

                            Select Case CheckedListBox1.GetItemChecked(n)

                                Case Is = True

                                    strIcEntNo = CheckedListBox1.Items(n).ToString

                                    ' Only tenders not already marked with GRNStatus '1' are
                                    ' found; when there is none, ICENTNo is stored as empty text.
                                    sql = "Set Transaction Isolation Level Read Uncommitted SELECT Entno From TrnTender where OrderNO= '" & strIcEntNo.ToString & "' and iseditdel='c' and isnull(grnstatus,'0')<>'1'"

                                    cmd = New SqlClient.SqlCommand(sql, cn)
                                    cn.Close()
                                    cn.Open()
                                    Dim StrTenEntNo As String = ""
                                    dr = cmd.ExecuteReader
                                    If dr.Read Then
                                        StrTenEntNo = dr.Item(0).ToString
                                    End If


                                    CmdCommit.CommandText = "insert into TrnGRNL(EntNo,ICNo,IsEditDel,Data,ICENTNo) values(@EntNo,@ICNo,'" & "C" & "','" & "GRN" & "',@ICENTNo)"
                                    CmdCommit.Parameters.Clear()
                                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                                    CmdCommit.Parameters.AddWithValue("@ICNo", CheckedListBox1.Items(n).ToString)
                                    CmdCommit.Parameters.AddWithValue("@ICENTNo", StrTenEntNo.ToString)
                                    CmdCommit.Connection = ConCommit

                                    q = CmdCommit.ExecuteNonQuery()
                                    CmdCommit.Parameters.Clear()

                                    ' Marks the order as received; the Case Else clears the mark
                                    ' for items left unchecked.
                                    CmdCommit.CommandText = "update TrnTender set GRNStatus='1' where OrderNO= '" & strIcEntNo & "' and IsEditDel='C' "
                                    CmdCommit.Connection = ConCommit

                                    s = CmdCommit.ExecuteNonQuery()

                                Case Else

                                    strIcEntNo = CheckedListBox1.Items(n).ToString
                                    CmdCommit.CommandText = "update TrnTender set GRNStatus='0' where OrderNO= '" & strIcEntNo & "' and IsEditDel='C' "
                                    CmdCommit.Connection = ConCommit

                                    s = CmdCommit.ExecuteNonQuery()

                            End Select

                        End If


                    Next
                Else
                    ' For Purchase Indent

                    For n = 0 To w - 1

                        If n <= w Then

                            Select Case CheckedListBox1.GetItemChecked(n)

                                Case Is = True

                                    ' Item text is split at spaces, so "IC 27" gives ICSeries "IC"
                                    ' and CdICNo "27"; an item with no space makes index 1 throw,
                                    ' and the Catch rolls back.
                                    strSplitIC = CheckedListBox1.Items(n).ToString.Split(" ")

                                    sql = "Set Transaction Isolation Level Read Uncommitted SELECT EntNo,MinEntNo FROM TrnInspection where TrnInspection.IsEditDel='C' and ICSeries = '" & strSplitIC(0) & "' AND CdICNo = '" & strSplitIC(1) & "' and TrnInspection.Branch='" & branchno.ToString & "'"

                                    cmd = New SqlClient.SqlCommand(sql, cn)
                                    cn.Close()
                                    cn.Open()
                                    dr = cmd.ExecuteReader
                                    ' When no inspection row matches, GetInt64 below throws and
                                    ' the Catch rolls back. Column 0 feeds ICENTNo, and column 1
                                    ' names the TrnMin entry updated below.
                                    dr.Read()


                                    CmdCommit.CommandText = "insert into TrnGRNL(EntNo,ICNo,IsEditDel,Data,ICENTNo) values(@EntNo,@ICNo,'" & "C" & "','" & "GRN" & "',@ICENTNo)"
                                    CmdCommit.Parameters.Clear()
                                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                                    CmdCommit.Parameters.AddWithValue("@ICNo", CheckedListBox1.Items(n).ToString)
                                    CmdCommit.Parameters.AddWithValue("@ICENTNo", dr.GetInt64(0).ToString)
                                    CmdCommit.Connection = ConCommit

                                    q = CmdCommit.ExecuteNonQuery()
                                    CmdCommit.Parameters.Clear()

                                    ' A non-blank bill number is copied, together with the bill
                                    ' date or NULL, onto the TrnMin entry named by column 1 of the
                                    ' inspection row.
                                    If txtbillno.Text.Trim.Length > 0 Then
                                        CmdCommit.CommandText = "Update TrnMin Set BillNo = @BillNo, BillDt=" & IIf(mtbbilldate.Text.Trim.Equals("/  /"), "NULL", "'" & VB6.Format(mtbbilldate.Text, "dd/mmm/yyyy") & "'") & " Where IsEditDel='C' and EntNo=" & dr.Item(1).ToString
                                        CmdCommit.Parameters.Clear()
                                        CmdCommit.Parameters.AddWithValue("@BillNo", txtbillno.Text)
                                        CmdCommit.Connection = ConCommit

                                        r = CmdCommit.ExecuteNonQuery()
                                        CmdCommit.Parameters.Clear()
                                    End If

                                    ' Repeats the split of strSplitIC for the status update.
                                    strSplitMIL = (CheckedListBox1.Items(n).ToString).Split(" ")


                                    ' Marks the inspection as received; unchecked items get '0' in
                                    ' the Case Else.
                                    CmdCommit.CommandText = "update TrnInspection set GRNStatus='1' where ICSeries='" & strSplitMIL(0) & "' and CdICNo='" & strSplitMIL(1) & "' and IsEditDel='C' and TrnInspection.Branch='" & branchno.ToString & "'"
                                    CmdCommit.Connection = ConCommit

                                    s = CmdCommit.ExecuteNonQuery()


                                Case Else

                                    strSplitMIL = (CheckedListBox1.Items(n).ToString).Split(" ")

                                    CmdCommit.CommandText = "update TrnInspection set GRNStatus='0' where ICSeries='" & strSplitMIL(0) & "' and CdICNo='" & strSplitMIL(1) & "' and IsEditDel='C' and TrnInspection.Branch='" & branchno.ToString & "'"
                                    CmdCommit.Connection = ConCommit

                                    t = CmdCommit.ExecuteNonQuery()

                            End Select


                        End If


                    Next


                    ' Unlike the Rows - 2 loops, this range includes the last row. Only rows with
                    ' a value in column 40 are updated, and that value selects the TrnMINL row by
                    ' AutoNo.
                    For n = 1 To MSF.Rows - 1

                        If MSF.get_TextMatrix(n, 40) <> "" Then


                            CmdCommit.CommandText = "Update TrnMINL set Rate=@Rate,DisPer=@DisPer,DisAmt=@DisAmt,VatPer=@VatPer,VatAmt=@VatAmt,AvatPer=@AvatPer,AvatAmt=@AvatAmt,Amount=@Amount where TrnMINL.AutoNo=@AutoNo "
                            CmdCommit.Parameters.Clear()
                            CmdCommit.Parameters.AddWithValue("@Rate", MSF.get_TextMatrix(n, 14))
                            CmdCommit.Parameters.AddWithValue("@DisPer", MSF.get_TextMatrix(n, 16))
                            CmdCommit.Parameters.AddWithValue("@DisAmt", MSF.get_TextMatrix(n, 18))
                            CmdCommit.Parameters.AddWithValue("@VatPer", MSF.get_TextMatrix(n, 20))
                            CmdCommit.Parameters.AddWithValue("@VatAmt", MSF.get_TextMatrix(n, 22))
                            CmdCommit.Parameters.AddWithValue("@AvatPer", MSF.get_TextMatrix(n, 28))
                            CmdCommit.Parameters.AddWithValue("@AvatAmt", MSF.get_TextMatrix(n, 24))
                            CmdCommit.Parameters.AddWithValue("@Amount", MSF.get_TextMatrix(n, 26))
                            CmdCommit.Parameters.AddWithValue("@AutoNo", MSF.get_TextMatrix(n, 40))

                            CmdCommit.Connection = ConCommit

                            r = CmdCommit.ExecuteNonQuery()
                            CmdCommit.Parameters.Clear()

                            ' Called for each updated row with its row index and AutoNo, still
                            ' inside the Try.
                            Call UpdateNewRate(n, MSF.get_TextMatrix(n, 40))


                        End If

                    Next

                End If

                ' Runs before the commit, so an exception from it also undoes every write.
                Call FillPurBal()

                ' Reached only when every statement above has run without an exception.
                Trans.Commit()


            Catch ex As Exception

                Try
                    ' Connection becomes Nothing once the transaction has ended, so a rollback is
                    ' tried only on a live one.
                    If Not Trans.Connection Is Nothing Then

                        Trans.Rollback()

                    End If
                Catch exe1 As SqlException

                    If Not Trans.Connection Is Nothing Then

                        MsgBox("An exception of type " + exe1.GetType().ToString() + " was encountered while attempting to roll back the transaction.")

                    End If

                End Try


                ' Exit Sub after the message still runs the Finally, and the success test below is
                ' skipped.
                MsgBox("Data Not Inserted " & Chr(13) & "An exception of type " + ex.GetType().ToString() + " was encountered while inserting the data.")

                Exit Sub

            Finally
                ' Runs on the success, failure and early Exit Sub paths alike.
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
            End Try

            ' Success is judged from affected-row counts: any header row in p, or more than one
            ' row in q, r, s or t.
            If p > 0 Or q > 1 Or r > 1 Or s > 1 Or t > 1 Then
                MsgBox("Record Is Successfully Inserted !!", , MsgTitle)

                Try
                    ' Print choice "1" shows the HTML preview and "2" the other preview; any other
                    ' value prints nothing. The record is already committed here, so a print error
                    ' only shows a message, though it also skips clearform.
                    If chksaveprint.Checked = True Then
                        If cmbprint.Text = "1" Then

                            PrintPreviewHtml()

                        ElseIf cmbprint.Text = "2" Then
                            PrintPreview()

                        End If
                    End If

                    clearform()

                Catch ex As Exception
                    MsgBox("Error While Generating Document" & Chr(13) & ex.ToString())

                End Try

            Else
                MsgBox("Record Is Not Inserted !!", , MsgTitle)
            End If

        Else
            ' The transaction holds no writes at this point, so the rollback only ends it before
            ' ConCommit is closed.
            MsgBox("GRN No Is Already Exist !!!", , MsgTitle)
            cn.Close()
            Trans.Rollback()
            Trans.Dispose()
            ConCommit.Close()
            gridtxtseries.TextBox1.Focus()

        End If

    End Sub

End Class
End Namespace
