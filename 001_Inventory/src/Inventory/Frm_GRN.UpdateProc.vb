' Saves an edited goods received note (GRN) inside one SQL transaction: the existing records are
' flagged as edited and replacements are inserted. updateproc first resolves names typed on the
' form into ledger, employee, commodity and register-column codes over the separate connection cn.
' It refuses to continue if the supplier already has a current GRN with the same number and
' series. Under Trans on ConCommit, it marks the old header, journal and detail rows 'E', then
' inserts a new header that records oldcode and, when needed, a new journal row. It then writes
' detail links and updates status or rates on linked tender, inspection and inward rows. Every
' write goes through SetCommitParameters, and the commit happens only after all of them succeed.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_GRN
	Inherits System.Windows.Forms.Form
	
	Private Sub updateproc()
		Dim i As Integer
		Dim muser As Integer
		Dim mregcol As Integer
		Dim iitoiv, [cdate], billtype As String
		Dim pkval As Object
		Dim isdatadiff As Boolean = False
		iitoiv = ""
		pkval = 0
		[cdate] = ""
		billtype = ""
		Dim billdate As String = ""
		f = 0
		Dim x As Integer
		Dim savingno, idxc, CntRow As Integer
		Dim taxp(), taxam() As Double
		Dim OrderNo As String
		Dim inspectdetails, tempdetail() As String
		Dim mvl As Integer
		Dim mstgen As Integer

		' ConCommit is reopened and the transaction begun before any lookups, but the lookups
		' below run on cn and so sit outside Trans.
		If ConCommit.State <> ConnectionState.Closed Then
			ConCommit.Close()
		End If
		ConCommit.Open()
		Trans = ConCommit.BeginTransaction
		CmdCommit.Transaction = Trans
		[cdate] = VB6.Format(mtbbilldate.Text, "dd/MMM/yyyy")
		billdate = VB6.Format(mtbgrndate.Text, "dd/MMM/yyyy")
		If cbimtoimvat.Checked = True Then
			iitoiv = "1"
		Else
			iitoiv = "0"
		End If
		' Any other bill type text leaves billtype as an empty string in the saved header.
		If cmbbilltype.Text = "TAX" Then
			billtype = "T"
		ElseIf cmbbilltype.Text = "RETAIL" Then 
			billtype = "R"
		ElseIf cmbbilltype.Text = "CST" Then 
			billtype = "C"
		ElseIf cmbbilltype.Text = "LABOUR" Then 
			billtype = "L"
		End If

		Dim RevCap As String

		' An unlisted selection is stored as a single space rather than an empty string.
		Select Case cmbRevCap.SelectedItem
			Case "Revenue"
				RevCap = "R"
			Case "Capital"
				RevCap = "C"
			Case Else
				RevCap = " "
		End Select

		'------------------------------------------------------
		'To Find Partyno From Entered party name in textbox
		If gridtxtpartynm.TextBox1.Text = "" Then
		Else
			' If no ledger has this exact name, muser stays 0 and the header is saved with
			' supplier code 0.
			cmd = New SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
			cmd.Parameters.AddWithValue("@lednme", gridtxtpartynm.TextBox1.Text)
			cn.Open()
			dr = cmd.ExecuteReader()
			If dr.Read Then
				muser = dr.GetInt64(0)
			End If
			cn.Close()
		End If

		'To Find preparedby code From Entered Pre Party name in textbox
		If gridtxtpreparedby.TextBox1.Text = "" Then
		Else
			cmd = New SqlCommand("select empid from mstemp where empnm=@empnm", cn)
			cmd.Parameters.AddWithValue("@empnm", gridtxtpreparedby.TextBox1.Text)
			cn.Open()
			dr = cmd.ExecuteReader()
			If dr.Read Then
				mvl = dr.GetInt64(0)
			End If
			cn.Close()
		End If
		If cmbcomd.Text = "" Then
			mstgen = 0
		Else
			' Only entries of the COMMODITY master are searched; the first by MstId wins when
			' several share a name, and an empty combo gives 0.
			cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid ", cn)
			cmd.Parameters.AddWithValue("@name", cmbcomd.Text)
			cn.Close()
			cn.Open()
			dr = cmd.ExecuteReader()
			If dr.Read Then
				mstgen = dr.GetInt32(0)
			End If
			cn.Close()
		End If

		If CmbGrnHd.Text.Trim.Length > 0 Then
			' Single quotes in the name are doubled so the literal stays valid; pkval stays 0 when
			' no GRN head is chosen.
			sql = "select cdled from mstledger where lednme='" & Convert.ToString(CmbGrnHd.SelectedItem).Replace("'", "''") & "' and accty='PB'"
			pkval = CmdExeScalar(sql, "")
		End If

		' The register column is looked up every time; no match leaves mregcol at 0.
		sql = "select MstId from mstgen where MStName = 'REGCOLOUM' and name = @name"
		cmd = New SqlCommand(sql, cn)
		cmd.Parameters.AddWithValue("@name", GridtxtRegCol.TextBox1.Text)
		cn.Close()
		cn.Open()
		dr = cmd.ExecuteReader()
		If dr.Read Then
			mregcol = dr.GetInt32(0)
		End If
		cn.Close()

		' Lists every current ('C') GRN of the named supplier in this branch, so the loop can
		' detect a number-and-series pair already in use.
		sql = "SELECT TrnGRN.CdGRNNo, TrnGRN.Series FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed where MstLedger.LedNmE = @lednme And TrnGRN.IsEditDel='C' And TrnGRN.BranchNo=@branchno"

		cmd = New SqlCommand(sql, cn)
		cmd.Parameters.AddWithValue("@lednme", gridtxtpartynm.TextBox1.Text.Trim)
		cmd.Parameters.AddWithValue("@branchno", branchno.ToString)
		cn.Open()
		dr = cmd.ExecuteReader()
		Do While dr.Read
			' A match sets f to 1, which sends control to the "already exists" branch at the end
			' instead of saving.
			If dr.GetInt64(0) = txtgrnno.Text.Trim And dr.GetString(1) = gridtxtseries.TextBox1.Text Then
				f = 1
				Exit Do
			End If
		Loop 
		cn.Close()
		If f = 0 Then
			Try
				' Tax slots are 1-based in grid column 7 and stored at index slot minus one. For
				' example, slot 3 fills taxam(2) from column 3 and taxp(2) from column 4. A slot
				' outside 1 to 21 throws and rolls everything back, and only indexes 0 to 13 reach
				' the insert.
				ReDim taxam(20)
				ReDim taxp(20)
				x = 0
				For i = 1 To 14
					taxam(x) = 0
					taxp(x) = 0
					x = x + 1
				Next
				For i = 1 To MSFTax.Rows - 1
					x = CInt(MSFTax.get_TextMatrix(i, 7))
					taxam(x - 1) = CDbl(MSFTax.get_TextMatrix(i, 3))
					taxp(x - 1) = CDbl(MSFTax.get_TextMatrix(i, 4))
				Next
				' These checks run after the transaction has begun; Exit Sub still passes through
				' Finally, which closes ConCommit and disposes Trans with nothing written.
				If txtgrnno.Text = "" Then
					MsgBox("Please Enter The GRN No !!", 0 + 0, MsgTitle)
					cn.Close()
					txtgrnno.Focus()
					Exit Sub
				ElseIf gridtxtpartynm.TextBox1.Text = "" Then 
					MsgBox("Please Enter The Party Name !!", 0 + 0, MsgTitle)
					cn.Close()
					gridtxtpartynm.TextBox1.Focus()
					Exit Sub
				End If

				' Editing is done by retiring the old row: it keeps its data but is flagged 'E'
				' with the user, time and host, and a fresh row takes its place.
				CmdCommit.CommandText = "Update TrnGRN set IsEditDel='E' ,DelCdUser=@p0,DelUserDt=GetDate(),DelHost=@p1 where EntNo=@p2"
				SetCommitParameters(UserCode.ToString, host1.ToString, oldcode)
				CmdCommit.Connection = ConCommit
				k = CmdCommit.ExecuteNonQuery()

				CmdCommit.CommandText = "Update TrnGrnJv set IsEditDel='E' ,DelCdUser=@p0,DelUserDt=GetDate(),DelHost=@p1 where Grn_EntNo=@p2 and iseditdel='C'"
				SetCommitParameters(UserCode.ToString, host1.ToString, oldcode)
				CmdCommit.Connection = ConCommit
				Dim delgrnjv As Integer
				delgrnjv = CmdCommit.ExecuteNonQuery()
				' A count of exactly one means the old entry had a current journal row, which
				' later forces a new one to be written even when no amount difference is flagged.
				If (delgrnjv = 1) Then
					isdatadiff = True
				End If
				codegenerate()
				' Read Uncommitted lets this query on cn see rows already written by the open
				' transaction. If the generated entry number is taken, codegenerate runs once
				' more.
				cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnGRN where EntNo=@entno", cn)
				cmd.Parameters.AddWithValue("@entno", txtcode.Text)
				cn.Open()
				dr = cmd.ExecuteReader()
				If dr.Read Then
					cn.Close()
					codegenerate()
				End If
				cn.Close()

				'check For valid pono
				For i = 1 To MSF.Rows - 2
					If Val(MSF.get_TextMatrix(i, 34)) > 0 Then
						f1 = 1
						Exit For
					Else
						f1 = 0
					End If
				Next i

				If f1 = 1 Then

					' The rejection number is copied from the entry being replaced; when f1 is 0,
					' rejectionno keeps whatever value it already held.
					sql = "Set Transaction Isolation Level Read Uncommitted select RejectionNo from TrnGRN Where entno=@entno"
					cmd = New SqlCommand(sql, cn)
					cmd.Parameters.AddWithValue("@entno", Convert.ToString(oldcode))
					cn.Close()
					cn.Open()

					rejectionno = Convert.ToString(cmd.ExecuteScalar())
					cn.Close()


				End If


				' SetCommitParameters returns "@p0,@p1,…" in argument order, so the value list
				' must line up with the column list one to one. Each tax pair is passed as amount
				' then percent. A blank masked date ("/  /") is stored as NULL.
				CmdCommit.CommandText = "insert into TrnGRN(EntNo,Series,CdGRNNo,CdComd,GRNDt,IToI,CdSupplier,BillNo,BillDt,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,Remks,CdPreparedBy,Amt,TotAmt,CdUser,Host,IsEditDel,Data,AssVal,RndOff,PassingAmt,CdOldEnt,BillType,RegCol,Branchno,RejectionNo,GrnHead,RevCap,Expenses,ExcAmount,ModvateType,ModvateAmt,BillAmt,BillAmtRemak,PurHead) values(" & SetCommitParameters(txtcode.Text, gridtxtseries.TextBox1.Text, txtgrnno.Text, mstgen.ToString,
					IIf(mtbgrndate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbgrndate.Text, "dd/mmm/yyyy")),
					iitoiv.ToString, muser.ToString, txtbillno.Text,
					IIf(mtbbilldate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbbilldate.Text, "dd/mmm/yyyy")),
					taxam(0).ToString, taxp(0).ToString, taxam(1).ToString, taxp(1).ToString, taxam(2).ToString, taxp(2).ToString,
					taxam(3).ToString, taxp(3).ToString, taxam(4).ToString, taxp(4).ToString, taxam(5).ToString, taxp(5).ToString,
					taxam(6).ToString, taxp(6).ToString, taxam(7).ToString, taxp(7).ToString, taxam(8).ToString, taxp(8).ToString,
					taxam(9).ToString, taxp(9).ToString, taxam(10).ToString, taxp(10).ToString, taxam(11).ToString, taxp(11).ToString,
					taxam(12).ToString, taxp(12).ToString, taxam(13).ToString, taxp(13).ToString,
					txtnetamount.Text, txtrmks.Text, mvl.ToString, txtamount.Text, txtnetamount.Text, UserCode.ToString, host1.ToString,
					"C", "GRN", txtassval.Text, txtrndoff.Text, txtpassingamount.Text, oldcode.ToString, billtype.ToString, mregcol.ToString,
					branchno.ToString, rejectionno.ToString, CmbGrnHd.Text, RevCap, txtExpenses.Text, txtExcAmount.Text,
					Convert.ToString(cmbModvateType.SelectedItem), ModAmt.ToString, TxtBillAmt.Text, TxtBillAmtRmk.Text,
					Convert.ToString(pkval)) & ")"
				CmdCommit.Connection = ConCommit
				p = CmdCommit.ExecuteNonQuery()

				' Runs after the header insert on the same transaction, passing the supplier code
				' found earlier.
				Insert_TrnLed(muser)


				' The journal row is written only for a nonzero JV amount, and then only if the
				' old journal was retired or ISGrn_Amt_Diff_Jv is True; otherwise GoTo jvup skips
				' the block.
				If Val(TxtJvAmt.Text) <> 0 Then
					If isdatadiff = False Then
						If ISGrn_Amt_Diff_Jv = False Then
							GoTo jvup
						End If
					End If
					' The tax arrays are zeroed again so no figure from the header insert leaks
					' into the journal row.
					x = 0
					For i = 1 To 14
						taxam(x) = 0
						taxp(x) = 0
						x = x + 1
					Next
					For i = 1 To MSFTax.Rows - 1
						x = CInt(MSFTax.get_TextMatrix(i, 7))
						taxam(x - 1) = CDbl(MSF001.get_TextMatrix(i, 3))
						taxp(x - 1) = CDbl(MSF001.get_TextMatrix(i, 4))
					Next

					' The JV number text is split at "-" into series and number; for example,
					' "A-12" gives "A" and "12", which fill Series and CdJvNo.
					tempdetail = TxtJvNo.Text.Split("-")


					sql = "Set Transaction Isolation Level Read Uncommitted Select CdLed From MstLedger Where LedNme = '" & GridtxtAcHd.TextBox1.Text.Replace("'", "''") & "'"
					Dim ModPuchCode As Integer
					ModPuchCode = CmdExeScalar(sql, "")


					' DiffAmt and Ta15 both receive passing amount minus bill amount; for example,
					' 1050 and 1000 give "50.00". With Option Strict Off the two text values are
					' converted to numbers for the subtraction.
					CmdCommit.CommandText = "insert into TrnGrnJv (EntNo,Series,CdJvNo,Grn_EntNo,Date,CdSupplier,AssVal,DiffAmt,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,RndOff,Remks,IsEditDel,CdUser,Host) values (" & SetCommitParameters(TxtJvEntNo.Text, tempdetail(0), tempdetail(1), txtcode.Text,
						VB6.Format(mtbgrndate.Text, "dd/mmm/yyyy"), CStr(ModPuchCode), CStr(Val(TxtJvAmt.Text)),
						VB6.Format(txtpassingamount.Text - TxtBillAmt.Text, "0.00"),
						CStr(taxam(0)), CStr(taxp(0)), CStr(taxam(1)), CStr(taxp(1)), CStr(taxam(2)), CStr(taxp(2)),
						CStr(taxam(3)), CStr(taxp(3)), CStr(taxam(4)), CStr(taxp(4)), CStr(taxam(5)), CStr(taxp(5)),
						CStr(taxam(6)), CStr(taxp(6)), CStr(taxam(7)), CStr(taxp(7)), CStr(taxam(8)), CStr(taxp(8)),
						CStr(taxam(9)), CStr(taxp(9)), CStr(taxam(10)), CStr(taxp(10)), CStr(taxam(11)), CStr(taxp(11)),
						CStr(taxam(12)), CStr(taxp(12)), CStr(taxam(13)), CStr(taxp(13)),
						VB6.Format(txtpassingamount.Text - TxtBillAmt.Text, "0.00"), LblJvRndOff.Text, TxtJvRmk.Text,
						"C", CStr(UserCode), host1) & ")"
					CmdCommit.Connection = ConCommit
					p = CmdCommit.ExecuteNonQuery()

jvup:
				End If

				FillPurBal()

				' All current detail links of the old entry are retired before the new links below
				' are inserted under the new entry number.
				CmdCommit.CommandText = "Update TrnGRNL set IsEditDel='E' ,DelCdUser=@p0,DelUserDt=GetDate(),DelHost=@p1 where EntNo=@p2"
				SetCommitParameters(UserCode.ToString, host1.ToString, oldcode)
				CmdCommit.Connection = ConCommit
				idxc = CmdCommit.ExecuteNonQuery()

				'--------------------------------------------------------------
				'INSERT DETAIL ITEM INFORMATION

				savingno = CheckedListBox1.Items.Count
				idxc = savingno.ToString
				' For work orders, each ticked order gets a detail link and has its tender
				' GRNStatus set to '1'. Each unticked order is set back to '0', so unticking an
				' order releases it for other GRNs.
				If cmbcomd.Text = "WORK ORDER" Then
					For CntRow = 0 To idxc - 1
						If CntRow <= idxc Then
							If CheckedListBox1.GetItemChecked(CntRow) = True Then
								OrderNo = CheckedListBox1.Items(CntRow).ToString()
								' Only tenders not already marked '1' are matched; if none is
								' found, ID stays empty and is saved that way.
								sql = "Set Transaction Isolation Level Read Uncommitted SELECT Entno From TrnTender where OrderNO= @orderno and iseditdel='c' and isnull(grnstatus,'0')<>'1'"
								cmd = New SqlClient.SqlCommand(sql, cn)
								cmd.Parameters.AddWithValue("@orderno", OrderNo.ToString)
								cn.Close()
								cn.Open()
								Dim ID As String = ""
								dr = cmd.ExecuteReader()
								If dr.Read Then
									ID = dr(0).ToString
								End If
								CmdCommit.CommandText = "insert into TrnGRNL(EntNo,ICNo,IsEditDel,Data,ICENTNo) values(@p0,@p1,'C','GRN',@p2)"
								SetCommitParameters(txtcode.Text, CheckedListBox1.Items(CntRow).ToString, ID.ToString)
								CmdCommit.Connection = ConCommit
								q = CmdCommit.ExecuteNonQuery()

								'Checkbox mark
								CmdCommit.CommandText = "update TrnTender set GRNStatus='1' where OrderNO= @p0 and IsEditDel='C' "
								SetCommitParameters(OrderNo)
								CmdCommit.Connection = ConCommit
								s = CmdCommit.ExecuteNonQuery() 'status update
							Else
								OrderNo = CheckedListBox1.Items(CntRow).ToString()
								CmdCommit.CommandText = "update TrnTender set GRNStatus='0' where OrderNO= @p0 and IsEditDel='C' "
								SetCommitParameters(OrderNo)
								CmdCommit.Connection = ConCommit
								s = CmdCommit.ExecuteNonQuery()  'status update
							End If
						End If

					Next
				Else
					'''''''''CODE INSPECTION''''''''''''
					For CntRow = 0 To idxc - 1
						If CntRow <= idxc Then
							If CheckedListBox1.GetItemChecked(CntRow) = True Then
								inspectdetails = CheckedListBox1.Items(CntRow).ToString
								' Inspection items are shown as "series number"; for example, "IC
								' 45" splits into series "IC" and number "45", which identify the
								' TrnInspection row.
								tempdetail = inspectdetails.Split(" ")

								sql = "Set Transaction Isolation Level Read Uncommitted SELECT EntNo,MinEntNo FROM TrnInspection where TrnInspection.IsEditDel='C' and ICSeries = @icseries AND CdICNo = @cdicno and TrnInspection.Branch=@branch"
								cmd = New SqlClient.SqlCommand(sql, cn)
								cmd.Parameters.AddWithValue("@icseries", tempdetail(0))
								cmd.Parameters.AddWithValue("@cdicno", tempdetail(1))
								cmd.Parameters.AddWithValue("@branch", branchno.ToString)
								cn.Close()
								cn.Open()
								dr = cmd.ExecuteReader()
								dr.Read()
								CmdCommit.CommandText = "insert into TrnGRNL(EntNo,ICNo,IsEditDel,Data,CdOldEnt,ICENTNo) values(@p0,@p1,'C','GRN',@p2,@p3)"
								' EntNo of the inspection becomes ICENTNo of the new link, and its
								' MinEntNo (column 1) is used below to find the inward record.
								SetCommitParameters(txtcode.Text, CheckedListBox1.Items(CntRow).ToString, oldcode.ToString, dr.GetInt64(0).ToString)
								CmdCommit.Connection = ConCommit
								q = CmdCommit.ExecuteNonQuery()

								' The bill number and date are copied to the inward record only
								' when a bill number was entered.
								If txtbillno.Text.Trim.Length > 0 Then
									CmdCommit.CommandText = "Update TrnMin Set BillNo = @p0, BillDt=@p1 Where IsEditDel='C' and EntNo=@p2"
									SetCommitParameters(txtbillno.Text, IIf(mtbbilldate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbbilldate.Text, "dd/mmm/yyyy")), dr(1).ToString)
									CmdCommit.Connection = ConCommit
									r = CmdCommit.ExecuteNonQuery()
								End If

								inspectdetails = CheckedListBox1.Items(CntRow).ToString
								tempdetail = inspectdetails.Split(" ")
								CmdCommit.CommandText = "update TrnInspection set GRNStatus='1' where ICSeries=@p0 and CdICNo=@p1 and IsEditDel='C' and TrnInspection.Branch=@p2"
								SetCommitParameters(tempdetail(0), tempdetail(1), branchno.ToString)
								CmdCommit.Connection = ConCommit
								s = CmdCommit.ExecuteNonQuery()


							Else
								inspectdetails = CheckedListBox1.Items(CntRow).ToString
								tempdetail = inspectdetails.Split(" ")
								' Unticked inspections are reset to '0', so they can be picked by
								' another GRN.
								CmdCommit.CommandText = "update TrnInspection set GRNStatus='0' where ICSeries=@p0 and CdICNo=@p1 and IsEditDel='C' and TrnInspection.Branch=@p2"
								SetCommitParameters(tempdetail(0), tempdetail(1), branchno.ToString)
								CmdCommit.Connection = ConCommit
								t = CmdCommit.ExecuteNonQuery()
							End If
						End If
					Next

					' Each grid row is matched to its inward line by the AutoNo held in column 40.
					' Columns 14 to 28 carry rate, discount, VAT and additional VAT, and
					' UpdateNewRate is then called for the same row.
					For CntRow = 1 To MSF.Rows - 1
						CmdCommit.CommandText = "Update TrnMINL set Rate=@p0,DisPer=@p1,DisAmt=@p2,VatPer=@p3,VatAmt=@p4,AvatPer=@p5,AvatAmt=@p6,Amount=@p7 where TrnMINL.AutoNo=@p8 "
						SetCommitParameters(MSF.get_TextMatrix(CntRow, 14), MSF.get_TextMatrix(CntRow, 16), MSF.get_TextMatrix(CntRow, 18), MSF.get_TextMatrix(CntRow, 20), MSF.get_TextMatrix(CntRow, 22), MSF.get_TextMatrix(CntRow, 28), MSF.get_TextMatrix(CntRow, 24), MSF.get_TextMatrix(CntRow, 26), MSF.get_TextMatrix(CntRow, 40))
						CmdCommit.Connection = ConCommit
						r = CmdCommit.ExecuteNonQuery()
						UpdateNewRate(CntRow, MSF.get_TextMatrix(CntRow, 40))
					Next

				End If
				' Nothing written above becomes visible to other sessions until this commit; an
				' exception anywhere before it skips the commit and goes to the rollback below.
				Trans.Commit()

			Catch exp1 As Exception
				Try
					' The transaction's Connection is Nothing once it has been committed or rolled
					' back, so the rollback is attempted only while the transaction is still open.
					If Not Trans.Connection Is Nothing Then
						Trans.Rollback()
					End If
				Catch exp2 As SqlException
					'This catch block will handle any errors that may have occurred
					'on the server that would cause the rollback to fail, such as
					'a closed connection.
					If Not (Trans.Connection Is Nothing) Then
						MsgBox("An exception of type " & exp2.GetType.ToString & " was encountered while attempting to roll back the transaction.")
					End If


				End Try
				MsgBox("Data Not Updated " & Chr(13) & "An exception of type " & exp1.GetType.ToString & " was encountered while inserting the data.")
				' Leaving here still runs Finally, and the success message and printing are
				' skipped.
				Exit Sub
			Finally
				' Runs on success, failure and early validation exits alike, so ConCommit is
				' always closed and Trans disposed before the method returns.
				CmdCommit.Dispose()
				ConCommit.Close()
				Trans.Dispose()
			End Try
			' Printing happens after the commit, so an error while generating the document is
			' reported on its own and cannot undo the saved data.
			MsgBox("Record Is Successfully Updated !!", 0 + 0, MsgTitle)
			Try
				If chksaveprint.Checked = True Then
					' "1" selects the HTML preview and "2" the other preview; any other value
					' prints nothing but still clears the form.
					If cmbprint.Text = "1" Then
						PrintPreviewHtml()
					ElseIf cmbprint.Text = "2" Then 
						PrintPreview()
					End If
				End If
				clearform()
			Catch e As Exception
				MsgBox("Error While Generating Document" & Chr(13) & e.ToString)
			End Try
		Else
			' The transaction begun at the start is disposed here without any writes having been
			' made.
			MsgBox("GRN No Is Already Exist !!!", 0 + 0, MsgTitle)
			cn.Close()
			ConCommit.Close()
			Trans.Dispose()
			gridtxtseries.TextBox1.Focus()
		End If
	End Sub

	Private Function SetCommitParameters(ParamArray values() As Object) As String
		Dim names(values.Length - 1) As String
		CmdCommit.Parameters.Clear()
		For pno As Integer = 0 To values.Length - 1
			names(pno) = "@p" & pno
			CmdCommit.Parameters.AddWithValue(names(pno), If(values(pno), ""))
		Next
		Return String.Join(",", names)
	End Function
End Class
End Namespace
