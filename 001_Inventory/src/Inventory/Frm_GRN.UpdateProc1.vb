' Saves an edited goods receipt by retiring the old rows and writing a fresh set inside one SQL
' transaction on ConCommit. Form values are first turned into codes, and the ledger, employee and
' master-list ids are looked up on the separate connection cn, which is outside that transaction.
' The old TrnGRN, TrnGrnJv and TrnGRNL rows for oldcode are flagged 'E' and the matching TrnLedger
' rows are deleted. A new entry number then comes from codegenerate, and new header, journal and
' link rows are inserted, with CdOldEnt pointing back at oldcode. Inspection statuses and TrnMINL
' line rates are updated from the grids before a single commit, any exception rolls everything
' back, and printing and form clearing happen only after a successful commit.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_GRN
    Inherits Form

#Region "Update Process1"
    ''' <summary>
    ''' Relies on oldcode holding the entry number of the GRN being edited, because every retire and
    ''' delete step below filters on it and the new header stores it as CdOldEnt.
    ''' </summary>
    Private Sub updateproc1()
        Dim ColNo As Integer
        Dim inc As Integer
        ' partycode, preparedby, commcode and regcol start at 0 and stay 0 when their lookup finds
        ' no row, and that 0 is what gets written into the new header.
        Dim partycode As Integer
        Dim preparedby As Integer
        Dim commcode As Integer
        Dim regcol As Integer
        Dim jvacctcode As Integer

        Dim aregcol As String
        Dim aRevCap As String
        Dim ChkFlag As Boolean
        Dim GrnHdCode As Integer

        Dim FlgCheck As Boolean = False
        Dim det_saved As Integer = 0
        Dim sdate, kinddocdet As String : sdate = "" : kinddocdet = ""
        Dim grndate As String = ""

        'Open Connection to Execute Transaction
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()

        'Begin Transaction
        Trans = ConCommit.BeginTransaction
        'Associate transaction with command CmdCommit
        CmdCommit.Transaction = Trans

        ' Every write goes through CmdCommit under Trans, while reads through cn are not part of
        ' it, so a failure after the first write rolls back only the CmdCommit work.
        Try
            sdate = VB6.Format(mtbbilldate.Text, "dd/MMM/yyyy")
            grndate = VB6.Format(mtbgrndate.Text, "dd/MMM/yyyy")

            ' aregcol is stored in the IToI column as "1" when the box is ticked and "0"
            ' otherwise.
            If cbimtoimvat.Checked = True Then
                aregcol = "1"
            Else
                aregcol = "0"
            End If

            ' Bill type text maps to a one-letter code for the BillType column; any other text
            ' leaves kinddocdet as the empty string it started with.
            If cmbbilltype.Text = "TAX" Then
                kinddocdet = "T"
            ElseIf cmbbilltype.Text = "RETAIL" Then
                kinddocdet = "R"
            ElseIf cmbbilltype.Text = "CST" Then
                kinddocdet = "C"
            ElseIf cmbbilltype.Text = "LABOUR" Then
                kinddocdet = "L"
            End If

            ' aRevCap goes to RevCap, and a single space is stored when neither Revenue nor
            ' Capital is selected.
            Select Case cmbRevCap.SelectedItem
                Case "Revenue"
                    aRevCap = "R"
                Case "Capital"
                    aRevCap = "C"
                Case Else
                    aRevCap = " "
            End Select

            ' cn is closed before each lookup opens it, because opening a SqlConnection that is
            ' already open raises an error.
            cn.Close()

            If gridtxtpartynm.TextBox1.Text = "" Then

            Else
                cmd = New SqlClient.SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
                cmd.Parameters.AddWithValue("@lednme", gridtxtpartynm.TextBox1.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    partycode = dr.GetInt64(0)
                Else

                End If
                cn.Close()
            End If

            If gridtxtpreparedby.TextBox1.Text = "" Then
            Else
                cmd = New SqlClient.SqlCommand("select empid from mstemp where empnm=@empnm", cn)
                cmd.Parameters.AddWithValue("@empnm", gridtxtpreparedby.TextBox1.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    preparedby = dr.GetInt64(0)
                Else

                End If
                cn.Close()
            End If


            ' An empty commodity gives 0 explicitly, and an unknown name also leaves 0; when
            ' several rows share the name, Order by makes the lowest MstId win.
            If cmbcomd.Text = "" Then
                commcode = 0
            Else
                cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid ", cn)
                cmd.Parameters.AddWithValue("@name", cmbcomd.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    commcode = dr.GetInt32(0)
                Else

                End If
                cn.Close()
            End If

            ' Unlike the other lookups, this one runs even when the register column text is empty,
            ' in which case regcol normally stays 0.
            sql = "select MstId from mstgen where MStName = 'REGCOLOUM' and name = @name"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@name", GridtxtRegCol.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                regcol = dr.GetInt32(0)
            Else

            End If
            cn.Close()

            ' GrnHdCode is looked up only when a head is chosen and only among ledgers with accty
            ' 'PB'; it is concatenated into the insert as a bare number, so it stays 0 otherwise.
            If CmbGrnHd.Text.Trim.Length > 0 Then
                sql = "select cdled from mstledger where lednme='" & Replace(CStr(CmbGrnHd.SelectedItem) & "", "'", "''") & "'" & " and accty='PB'"
                GrnHdCode = CmdExeScalar(sql, "")
            End If

            ' Taxamt and Bilamt hold per-slot amounts at index slot minus 1, and indexes 0 to 13
            ' become Tp1/Ta1 through Tp14/Ta14.
            Dim Taxamt(20) As Double
            Dim Bilamt(20) As Double
            Dim loop1 As Integer = 0

            For inc = 1 To 14
                Taxamt(loop1) = 0.0
                Bilamt(loop1) = 0.0
                loop1 = loop1 + 1
            Next

            ' Column 7 of each MSFTax row gives the slot. For example, a row with 3 in column 7,
            ' 12.5 in column 3 and 250 in column 4 puts 12.5 in Taxamt(2) and 250 in Bilamt(2),
            ' which are written as Tp3 and Ta3. A slot below 1 or above 21 raises an index error,
            ' and the catch below rolls back; slots 15 to 21 are stored in the arrays but never
            ' written.
            For inc = 1 To MSFTax.Rows - 1
                ColNo = MSFTax.TextMatrix(inc, 7)
                Taxamt(ColNo - 1) = MSFTax.TextMatrix(inc, 3)
                Bilamt(ColNo - 1) = MSFTax.TextMatrix(inc, 4)
            Next

            '-----------Form Validation
            If txtgrnno.Text = "" Then
                ' Validation runs after the transaction has begun, but no write has happened yet;
                ' Exit Sub still passes through Finally, which closes ConCommit and disposes Trans
                ' without a commit.
                MsgBox("Please Enter The GRN No !!", MsgBoxStyle.OkOnly, MsgTitle)
                cn.Close()
                txtgrnno.Focus()
                Exit Sub
            ElseIf gridtxtpartynm.TextBox1.Text = "" Then
                MsgBox("Please Enter The Party Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                cn.Close()
                gridtxtpartynm.TextBox1.Focus()
                Exit Sub
            End If

            ' The old header is kept as history: it is flagged 'E' with the user, the server time
            ' and the host rather than deleted.
            CmdCommit.CommandText = "Update TrnGRN set IsEditDel='E' ,DelCdUser=@cduser,DelUserDt=GetDate(),DelHost=@host where EntNo=@oldcode"
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.AddWithValue("@cduser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@host", host1.ToString)
            CmdCommit.Parameters.AddWithValue("@oldcode", oldcode & "")
            k = CmdCommit.ExecuteNonQuery
            CmdCommit.Parameters.Clear()

            ' Only current ('C') journal rows are retired. FlgCheck becomes True only when exactly
            ' one row was affected, and that later lets the journal be rewritten even when
            ' ISGrn_Amt_Diff_Jv is False.
            CmdCommit.CommandText = "Update TrnGrnJv set IsEditDel='E' ,DelCdUser=@cduser,DelUserDt=GetDate(),DelHost=@host where Grn_EntNo=@oldcode and iseditdel='C'"
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.AddWithValue("@cduser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@host", host1.ToString)
            CmdCommit.Parameters.AddWithValue("@oldcode", oldcode & "")
            inc = CmdCommit.ExecuteNonQuery
            CmdCommit.Parameters.Clear()
            If inc = 1 Then
                FlgCheck = True
            End If

            ' The old entry's ledger postings with these three Etyp values are deleted outright,
            ' not flagged; Insert_TrnLed is called after the new header is inserted.
            sql = "If exists (Select Entno From TrnLedger Where Entno= @oldcode and (Etyp='Pur' Or Etyp='Pcr' Or Etyp='Pdr')) Delete From TrnLedger Where Entno= @oldcode and (Etyp='Pur' Or Etyp='Pcr' Or Etyp='Pdr')"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.AddWithValue("@oldcode", oldcode & "")
            k = CmdCommit.ExecuteNonQuery
            CmdCommit.Parameters.Clear()
            ''-----------------To Assign A Pk No
            codegenerate()
            ' After codegenerate fills txtcode, this checks whether that EntNo already exists, and
            ' Read Uncommitted lets it see rows other transactions have not committed. On a hit,
            ' codegenerate runs once more, and that second number is not checked again.
            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnGRN where EntNo=@entno", cn)
            cmd.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                codegenerate()
            End If
            cn.Close()

            ' Scans MSF rows 1 to Rows-2 and stops at the first row whose column 34 is positive;
            ' if the range is empty, f1 keeps whatever value it already held.
            For det_saved = 1 To MSF.Rows - 2
                If Val(MSF.TextMatrix(det_saved, 34)) > 0 Then
                    f1 = 1
                    Exit For
                Else
                    f1 = 0
                End If
            Next

            If f1 = 1 Then
                ' The rejection number is carried over from the old entry only when some line has
                ' a column 34 value above zero. Errors are swallowed and leave rejectionno as it
                ' was.
                sql = "Set Transaction Isolation Level Read Uncommitted select RejectionNo from TrnGRN Where entno=@entno"
                Try
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@entno", oldcode & "")
                    cn.Close()
                    cn.Open()
                    rejectionno = Convert.ToString(cmd.ExecuteScalar)
                    cn.Close()
                Catch ex As Exception
                    ex.ToString()
                End Try
                cn.Close()
            End If

            ' rejectionno is Nothing only if it was never assigned, since Convert.ToString returns
            ' an empty string for a null result; this guard keeps the ToString call on the
            ' parameter below from failing.
            If rejectionno Is Nothing Then
                rejectionno = ""
            End If

            ' Each date becomes SQL NULL when its masked box holds only the separators "/  /".
            ' Codes and tax slots are concatenated into the text as quoted values, and the
            ' remaining fields are bound as parameters.
            sql = "insert into TrnGRN(EntNo,Series,CdGRNNo,CdComd,GRNDt,IToI,CdSupplier,BillNo,BillDt,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,Remks,CdPreparedBy,Amt,TotAmt,CdUser,Host,IsEditDel,Data,AssVal,RndOff,PassingAmt,CdOldEnt,BillType,RegCol,Branchno,RejectionNo,RevCap,Expenses,ExcAmount,ModvateType,ModvateAmt,BillAmt,BillAmtRemak,GrnHead,PurHead) values(" & "@entno,@series,@grnno,'" & commcode.ToString() & "'," & IIf(mtbgrndate.Text.Trim.Equals("/  /") = True, "NULL", "@grndt") & ",'" & aregcol.ToString() & "','" & partycode.ToString() & "',@billno," & IIf(mtbbilldate.Text.Trim.Equals("/  /") = True, "NULL", "@billdt") _
                     & ",'" & Taxamt(0).ToString() & "','" & Bilamt(0).ToString() & "','" & Taxamt(1).ToString() & "','" & Bilamt(1).ToString() & "','" & Taxamt(2).ToString() & "','" & Bilamt(2).ToString() & "','" & Taxamt(3).ToString() & "','" & Bilamt(3).ToString() & "','" & Taxamt(4).ToString() & "','" & Bilamt(4).ToString() & "','" & Taxamt(5).ToString() & "','" & Bilamt(5).ToString() & "','" & Taxamt(6).ToString() & "','" & Bilamt(6).ToString() & "','" & Taxamt(7).ToString() & "','" & Bilamt(7).ToString() & "','" & Taxamt(8).ToString() & "','" & Bilamt(8).ToString() & "','" & Taxamt(9).ToString() & "','" & Bilamt(9).ToString() & "','" & Taxamt(10).ToString() & "','" & Bilamt(10).ToString() & "','" & Taxamt(11).ToString() & "','" & Bilamt(11).ToString() & "','" & Taxamt(12).ToString() & "','" & Bilamt(12).ToString() & "','" & Taxamt(13).ToString() & "','" & Bilamt(13).ToString() & "',"
            sql = sql & "@ta15,@remks,'"
            sql = sql & preparedby.ToString() & "',@amt,@totamt,"
            ' The new row is marked 'C' as the current version and tagged 'GRN' in Data.
            sql = sql & "@cduser,@host,'C','GRN',"
            sql = sql & "@assval,@rndoff,@passingamt,"
            ' CdOldEnt = oldcode links the new entry to the one it replaces.
            sql = sql & "@oldcode,'" & kinddocdet.ToString() & "','" & regcol.ToString() & "',"
            sql = sql & "@branchno,"
            sql = sql & "@rejectionno,'" & aRevCap & "',"
            sql = sql & "@expenses,@excamount,@modvatetype,"
            sql = sql & "@modvateamt,@billamt,@billamtremak,@grnhead," & GrnHdCode & ")"

            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.AddWithValue("@entno", txtcode.Text)
            CmdCommit.Parameters.AddWithValue("@series", gridtxtseries.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@grnno", txtgrnno.Text)
            CmdCommit.Parameters.AddWithValue("@grndt", VB6.Format(mtbgrndate.Text, "dd/mmm/yyyy"))
            CmdCommit.Parameters.AddWithValue("@billno", txtbillno.Text)
            CmdCommit.Parameters.AddWithValue("@billdt", VB6.Format(mtbbilldate.Text, "dd/mmm/yyyy"))
            ' The net amount feeds both Ta15 and TotAmt.
            CmdCommit.Parameters.AddWithValue("@ta15", txtnetamount.Text)
            CmdCommit.Parameters.AddWithValue("@remks", txtrmks.Text)
            CmdCommit.Parameters.AddWithValue("@amt", txtamount.Text)
            CmdCommit.Parameters.AddWithValue("@totamt", txtnetamount.Text)
            CmdCommit.Parameters.AddWithValue("@cduser", UserCode.ToString())
            CmdCommit.Parameters.AddWithValue("@host", host1.ToString())
            CmdCommit.Parameters.AddWithValue("@assval", txtassval.Text)
            CmdCommit.Parameters.AddWithValue("@rndoff", txtrndoff.Text)
            CmdCommit.Parameters.AddWithValue("@passingamt", txtpassingamount.Text)
            CmdCommit.Parameters.AddWithValue("@oldcode", oldcode.ToString())
            CmdCommit.Parameters.AddWithValue("@branchno", branchno.ToString())
            CmdCommit.Parameters.AddWithValue("@rejectionno", rejectionno.ToString())
            CmdCommit.Parameters.AddWithValue("@expenses", txtExpenses.Text)
            CmdCommit.Parameters.AddWithValue("@excamount", txtExcAmount.Text)
            CmdCommit.Parameters.AddWithValue("@modvatetype", CStr(cmbModvateType.SelectedItem) & "")
            CmdCommit.Parameters.AddWithValue("@modvateamt", ModAmt.ToString())
            CmdCommit.Parameters.AddWithValue("@billamt", TxtBillAmt.Text)
            CmdCommit.Parameters.AddWithValue("@billamtremak", TxtBillAmtRmk.Text)
            ' GrnHead stores the chosen head's text, while PurHead receives its ledger code
            ' GrnHdCode.
            CmdCommit.Parameters.AddWithValue("@grnhead", CStr(CmbGrnHd.SelectedItem) & "")
            p = CmdCommit.ExecuteNonQuery
            CmdCommit.Parameters.Clear()

            ' Runs after the header insert and before the journal, passing the party's ledger
            ' code.
            Insert_TrnLed(partycode)
            ' A journal is written only when TxtJvAmt is non-zero, and then only if the old entry
            ' had exactly one current journal (FlgCheck) or ISGrn_Amt_Diff_Jv is True; otherwise
            ' control jumps to SkipJv.
            If Val(TxtJvAmt.Text) <> 0 Then
                If FlgCheck = False Then
                    If ISGrn_Amt_Diff_Jv = False Then GoTo SkipJv
                End If
                ''--------Taxamt & Nettamt
                Dim Tamt(20) As Double
                Dim NAmt(20) As Double
                Dim loopjv As Integer = 0

                For inc = 1 To 14
                    Tamt(loopjv) = 0.0
                    NAmt(loopjv) = 0.0
                    loopjv = loopjv + 1
                Next

                ' The slot comes from MSFTax column 7, but the amounts come from MSF001 columns 3
                ' and 4 of the same row number, so the two grids are read row for row in step.
                For inc = 1 To MSFTax.Rows - 1
                    ColNo = MSFTax.TextMatrix(inc, 7)
                    Tamt(ColNo - 1) = MSF001.TextMatrix(inc, 3)
                    NAmt(ColNo - 1) = MSF001.TextMatrix(inc, 4)
                Next

                ' The ledger code of the account head named in GridtxtAcHd is stored as the
                ' journal's CdSupplier.
                sql = "Set Transaction Isolation Level Read Uncommitted Select CdLed From MstLedger Where LedNme = '" & Replace(GridtxtAcHd.TextBox1.Text, "'", "''") & "'"
                jvacctcode = CmdExeScalar(sql, "")

                Dim Jvdet() As String

                ' TxtJvNo is split on '-', so "JV-15" gives series "JV" and number "15"; text
                ' without a hyphen makes Jvdet(1) raise, and the whole save rolls back.
                Jvdet = TxtJvNo.Text.Split("-"c)

                ' DiffAmt and Ta15 both get the passing amount minus the bill amount to two
                ' places, so passing 1050 and bill 1000 give "50.00". AssVal receives Val of
                ' TxtJvAmt, and the journal takes the GRN date.
                CmdCommit.CommandText = "insert into TrnGrnJv (EntNo,Series,CdJvNo,Grn_EntNo,Date,CdSupplier,AssVal,DiffAmt,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,RndOff,Remks,IsEditDel,CdUser,Host) values (@jventno,@series,@jvno,@grnentno, @jvdt ,'" & jvacctcode & "'," & Val(TxtJvAmt.Text) & ",'" & VB6.Format(txtpassingamount.Text - TxtBillAmt.Text, "0.00") & "','" & Tamt(0) & "','" & NAmt(0) & "','" & Tamt(1) & "','" & NAmt(1) & "','" & Tamt(2) & "','" & NAmt(2) & "','" & Tamt(3) & "','" & NAmt(3) & "', '" & Tamt(4) & "','" & NAmt(4) & "','" & Tamt(5) & "','" & NAmt(5) & "','" & Tamt(6) & "','" & NAmt(6) & "','" & Tamt(7) & "','" & NAmt(7) & "','" & Tamt(8) & "','" & NAmt(8) & "','" & Tamt(9) & "','" & NAmt(9) & "','" & Tamt(10) & "','" & NAmt(10) & "', '" & Tamt(11) & "','" & NAmt(11) & "','" & Tamt(12) & "','" & NAmt(12) & "','" & Tamt(13) & "','" & NAmt(13) & "','" & VB6.Format(txtpassingamount.Text - TxtBillAmt.Text, "0.00") & "',@rndoff,@remks,'C',@cduser,@host)"
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.AddWithValue("@jventno", TxtJvEntNo.Text)
                CmdCommit.Parameters.AddWithValue("@series", Jvdet(0))
                CmdCommit.Parameters.AddWithValue("@jvno", Jvdet(1))
                CmdCommit.Parameters.AddWithValue("@grnentno", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@jvdt", VB6.Format(mtbgrndate.Text, "dd/mmm/yyyy"))
                CmdCommit.Parameters.AddWithValue("@rndoff", LblJvRndOff.Text)
                CmdCommit.Parameters.AddWithValue("@remks", TxtJvRmk.Text)
                CmdCommit.Parameters.AddWithValue("@cduser", CStr(UserCode))
                CmdCommit.Parameters.AddWithValue("@host", host1.ToString())
                p = CmdCommit.ExecuteNonQuery
                CmdCommit.Parameters.Clear()
            End If
            ''------------------------------------

SkipJv:

            ''-- To Update PurBal in TrnFOS
            FillPurBal()

            ' Old inspection link rows are retired before the new ones are inserted in the loop
            ' below.
            CmdCommit.CommandText = "Update TrnGRNL set IsEditDel='E' ,DelCdUser=@cduser,DelUserDt=GetDate(),DelHost=@host where EntNo=@oldcode"
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.AddWithValue("@cduser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@host", host1.ToString)
            CmdCommit.Parameters.AddWithValue("@oldcode", oldcode & "")
            det_saved = CmdCommit.ExecuteNonQuery
            CmdCommit.Parameters.Clear()

            ' inc holds the item count, so the loop visits every item and the ColNo <= inc test
            ' inside it always passes.
            ColNo = CheckedListBox1.Items.Count
            inc = CInt(ColNo.ToString)

            For ColNo = 0 To inc - 1
                If ColNo <= inc Then
                    ChkFlag = CheckedListBox1.GetItemChecked(ColNo)
                    If ChkFlag = True Then
                        Dim TPD() As String
                        ' Item text is split on a space into series and number, so "IC 12" gives
                        ' ICSeries "IC" and CdICNo "12".
                        TPD = CheckedListBox1.Items(ColNo).ToString.Split(" "c)

                        ' The read is on cn, outside the transaction, and the result of Read is
                        ' not checked, so GetInt64 raises when no current inspection row matches
                        ' and the whole save rolls back.
                        sql = "Set Transaction Isolation Level Read Uncommitted SELECT EntNo,MinEntNo FROM TrnInspection where TrnInspection.IsEditDel='C' and ICSeries = @icseries AND CdICNo = @icno and TrnInspection.Branch=@branch"
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@icseries", TPD(0))
                        cmd.Parameters.AddWithValue("@icno", TPD(1))
                        cmd.Parameters.AddWithValue("@branch", branchno.ToString)
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        dr.Read()

                        ' ICNo stores the full item text, and ICENTNo stores the inspection's own
                        ' EntNo.
                        CmdCommit.CommandText = "insert into TrnGRNL(EntNo,ICNo,IsEditDel,Data,CdOldEnt,ICENTNo) values(" & "@entno,@icno,'C','GRN',@oldcode,'" & dr.GetInt64(0).ToString & "')"
                        CmdCommit.Connection = ConCommit
                        CmdCommit.Parameters.AddWithValue("@entno", txtcode.Text)
                        CmdCommit.Parameters.AddWithValue("@icno", CheckedListBox1.Items(ColNo).ToString)
                        CmdCommit.Parameters.AddWithValue("@oldcode", oldcode.ToString())
                        q = CmdCommit.ExecuteNonQuery
                        CmdCommit.Parameters.Clear()

                        'Update Billno in MIN if exists
                        If txtbillno.Text.Trim.Length > 0 Then
                            ' The bill number and date are copied onto the linked MIN entry
                            ' (MinEntNo from the inspection row) only when a bill number was
                            ' typed; the date is NULL when its mask is empty.
                            CmdCommit.CommandText = "Update TrnMin Set BillNo = @billno, BillDt=" & _
                                               IIf(mtbbilldate.Text.Trim.Equals("/  /") = True, "NULL", "@billdt") & _
                                               " Where IsEditDel='C' and EntNo=@minentno"
                            CmdCommit.Connection = ConCommit
                            CmdCommit.Parameters.AddWithValue("@billno", txtbillno.Text)
                            CmdCommit.Parameters.AddWithValue("@billdt", VB6.Format(mtbbilldate.Text, "dd/mmm/yyyy"))
                            CmdCommit.Parameters.AddWithValue("@minentno", dr.Item(1).ToString)
                            r = CmdCommit.ExecuteNonQuery
                            CmdCommit.Parameters.Clear()
                        End If

                        Dim ICno As String
                        ICno = CheckedListBox1.Items(ColNo).ToString
                        Dim ICTPS() As String = ICno.Split(" "c)


                        ' Ticked inspections get GRNStatus '1', and the Else branch sets unticked
                        ' ones to '0', so unticking an item on edit releases it.
                        CmdCommit.CommandText = "update TrnInspection set GRNStatus='1' where ICSeries=@icseries and CdICNo=@icno and IsEditDel='C' and TrnInspection.Branch=@branch"
                        CmdCommit.Connection = ConCommit
                        CmdCommit.Parameters.AddWithValue("@icseries", ICTPS(0))
                        CmdCommit.Parameters.AddWithValue("@icno", ICTPS(1))
                        CmdCommit.Parameters.AddWithValue("@branch", branchno.ToString)
                        s = CmdCommit.ExecuteNonQuery
                        CmdCommit.Parameters.Clear()
                    Else
                        Dim ICnose As String
                        ICnose = CheckedListBox1.Items(ColNo).ToString
                        Dim ICTPSE() As String = ICnose.Split(" "c)
                        ' Runs for every unticked item, including ones this GRN never linked.
                        CmdCommit.CommandText = "update TrnInspection set GRNStatus='0' where ICSeries=@icseries and CdICNo=@icno and IsEditDel='C' and TrnInspection.Branch=@branch"
                        CmdCommit.Connection = ConCommit
                        CmdCommit.Parameters.AddWithValue("@icseries", ICTPSE(0))
                        CmdCommit.Parameters.AddWithValue("@icno", ICTPSE(1))
                        CmdCommit.Parameters.AddWithValue("@branch", branchno.ToString)
                        t = CmdCommit.ExecuteNonQuery
                        CmdCommit.Parameters.Clear()
                    End If
                End If
            Next ColNo

            ' Unlike the earlier scan, this loop includes the last row, up to Rows-1. Each row's
            ' TrnMINL line is matched on the AutoNo in column 40 and takes its rate, discount,
            ' VAT, additional VAT and amount from columns 14 to 28; a row with no matching AutoNo
            ' updates nothing.
            For inc = 1 To MSF.Rows - 1

                CmdCommit.CommandText = "Update TrnMINL set Rate=@rate,DisPer=@disper,DisAmt=@disamt,VatPer=@vatper,VatAmt=@vatamt,AvatPer=@avatper,AvatAmt=@avatamt,Amount=@amount where TrnMINL.AutoNo=@autono "
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.AddWithValue("@rate", MSF.TextMatrix(inc, 14))
                CmdCommit.Parameters.AddWithValue("@disper", MSF.TextMatrix(inc, 16))
                CmdCommit.Parameters.AddWithValue("@disamt", MSF.TextMatrix(inc, 18))
                CmdCommit.Parameters.AddWithValue("@vatper", MSF.TextMatrix(inc, 20))
                CmdCommit.Parameters.AddWithValue("@vatamt", MSF.TextMatrix(inc, 22))
                CmdCommit.Parameters.AddWithValue("@avatper", MSF.TextMatrix(inc, 28))
                CmdCommit.Parameters.AddWithValue("@avatamt", MSF.TextMatrix(inc, 24))
                CmdCommit.Parameters.AddWithValue("@amount", MSF.TextMatrix(inc, 26))
                CmdCommit.Parameters.AddWithValue("@autono", MSF.TextMatrix(inc, 40))
                r = CmdCommit.ExecuteNonQuery
                CmdCommit.Parameters.Clear()

                ' UpdateNewRate runs only for rows with a positive AutoNo, inside the same loop
                ' step as the TrnMINL update.
                If Val(MSF.TextMatrix(inc, 40)) > 0 Then UpdateNewRate(inc, MSF.TextMatrix(inc, 40))
            Next
            ' A single commit makes every CmdCommit write above permanent together.
            Trans.Commit()

        Catch ex As Exception
            ' Trans.Connection is Nothing once the transaction has completed, so the check skips a
            ' rollback that has nothing to undo. A failed rollback gets its own message before the
            ' general one.
            Try
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch exRollback As SqlException
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & exRollback.GetType.ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Updated " & vbCr & "An exception of type " & ex.GetType.ToString() & " was encountered while inserting the data.")
            ' Skips the success message, printing and clearform; Finally still runs.
            Exit Sub
        Finally
            ' Runs after success, failure and the validation exits alike, releasing CmdCommit,
            ' ConCommit and Trans.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

        ' Reached only after Trans.Commit has succeeded.
        MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
        Try
            ' A cmbprint value of "1" selects the HTML preview and "2" the other preview, and any
            ' other value prints nothing. An error here is reported but does not undo the
            ' committed save.
            If chksaveprint.Checked = True Then
                If cmbprint.Text = "1" Then
                    PrintPreviewHtml()
                ElseIf cmbprint.Text = "2" Then
                    PrintPreview()
                End If
            End If
            Call clearform()
        Catch ex As Exception
            MsgBox("Error While Generating Document" & vbCr & ex.ToString)
        End Try
    End Sub

#End Region
End Class
End Namespace
