' Saves a new ledger account from the form's fields once the user confirms the insert. It looks up
' the sale type id, stops if a ledger with the same name already exists in MstLedger, and
' otherwise inserts the ledger through the insupdledger stored procedure. It then writes an
' opening-balance row to TrnLedger, writes a log entry, and copies the row to
' sms001.dbo.MstLedger, stamping the current company's ShortName there. The shared connection cn
' and the shared cmd and dr fields are reused by every query, so cn is closed and reopened around
' each command. Only after the stored procedure reports affected rows does the form show success,
' run SMSProcess and reset itself.
#Region " Imports "

Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
#End Region

Namespace Inventory
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

#Region "DataDeclaration"

#End Region

    ''' <summary>
    ''' Makes no change unless the user answers Yes to the confirmation, and makes no ledger change
    ''' when the trimmed name already exists.
    ''' </summary>
    Sub insertproc()

        Dim typebllpltr As String = ""
        Dim cls As String = ""
        Dim InsStr As String

        Dim SaleStaCd As String
        Dim Salebal As Double
        Dim PurchaseBal As Double
        Dim CreditBal As Double
        Dim ExpBal As Double

        If (MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle)) = vbYes Then

            ' The four limit values below are sent to the stored procedure as @Salelimit,
            ' @Purlimit, @Creditlimit and @ExpPercentage.
            If (txtsalelimit.Text = "") Then
                Salebal = 0
            End If
            If txtpurlimit.Text = "" Then
                PurchaseBal = 0
            End If
            If (txtcreditlimit.Text = "") Then
                CreditBal = 0
            End If
            If (txtExpPercentage.Text = "") Then
                ExpBal = 0
            End If


            'INSERT TYPE CODE 

            If comboacctype.Text = "PURCHASE BOOK" Then
                ' typebllpltr is set only for a PURCHASE BOOK account whose type combo is visible
                ' and reads exactly BL, PL or TR. In every other case it stays "" and is still
                ' passed as @BLPLTR.
                If cmbtype.Visible = True Then

                    If (cmbtype.Text = "BL") Then
                        typebllpltr = "BL"
                    Else
                        If (cmbtype.Text = "PL") Then
                            typebllpltr = "PL"
                        Else
                            If (cmbtype.Text = "TR") Then
                                typebllpltr = "TR"
                            End If
                        End If
                    End If
                End If

            End If

            'END Insert Type
            'sms
            gen_sms_string()
            'sms
            cn.Close()

            ' If no MstGen row matches the chosen sale type, SaleStaCd stays "" and that empty
            ' string is what gets sent as @SaleStaId.
            SaleStaCd = ""
            cmd = New SqlCommand("SELECT MstID FROM dbo.MstGen WHERE name=@name and  MstName = 'SALE TYPE'", cn)
            cmd.Parameters.AddWithValue("@name", combosaletype.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' A stored value of a single space or DBNull becomes 0. Otherwise the integer
                ' MstID is stored as text, so an id of 7 is sent as "7".
                If (Not Convert.ToString(dr.GetValue(0)) = " ") And (Not IsDBNull(dr.GetValue(0))) Then
                    SaleStaCd = dr.GetInt32(0)

                Else
                    SaleStaCd = 0

                End If
            End If
            cn.Close()
            cn.Close()

            'code for check if ledger name is already exists in database 

            cmd = New SqlCommand("select LedNme from MstLedger where LedNme = @LedNme ", cn)
            ' The name is trimmed for the lookup, so "ABC " and "ABC" find the same row.
            cmd.Parameters.AddWithValue("@LedNme", txtlegnme.Text.Trim)
            cn.Open()
            dr = cmd.ExecuteReader

            If dr.Read Then

                ' The message and refocus happen only when the untrimmed textbox text equals the
                ' stored name exactly. After the message, code() is called and nothing is
                ' inserted.
                If (Me.txtlegnme.Text = dr.GetString(0)) Then
                    MsgBox("This ledger name is already exists in database", MsgBoxStyle.OkOnly, MsgTitle)

                    txtlegnme.Focus()
                    code()
                Else
                End If
            Else

                ' The path where no ledger with this name was found, so the new ledger is written.
                cn.Close()

                btnsave1.Enabled = True
                ' The *1 copies feed the later steps: acc1 becomes @AccTy, cd1 picks the debit or
                ' credit side of the opening balance, rt1 becomes @Grprate, and chk1 becomes
                ' @BilSta.
                acc1 = acc
                cd1 = cd
                sl1 = sl
                rt1 = rt
                chk1 = chk

                ' These calls run before the parameters are built, and grp and subgrp are read
                ' below as @CdGrp and @CdSub.
                group()
                subgroup()
                combo()

                ' The same procedure is told to insert through @check = "insert" further down.
                cmd = New SqlCommand("insupdledger", cn)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("@CdLed", Convert.ToString(Me.txtledgercode.Text))
                cmd.Parameters.AddWithValue("@AccNo", Convert.ToString(Me.txtaccno.Text))
                cmd.Parameters.AddWithValue("@LedNme", txtlegnme.Text.Trim)
                cmd.Parameters.AddWithValue("@Aliase", Me.txtaliase.Text)
                cmd.Parameters.AddWithValue("@AccTy", acc1)
                cmd.Parameters.AddWithValue("@CdGrp", grp)
                cmd.Parameters.AddWithValue("@CdSub", subgrp)
                cmd.Parameters.AddWithValue("@Address1", Me.txtaddress1.Text)
                cmd.Parameters.AddWithValue("@Address2", Me.txtaddress2.Text)
                cmd.Parameters.AddWithValue("@City", Me.txtcity.Text)
                cmd.Parameters.AddWithValue("@District", Me.txtdistrict.Text)
                cmd.Parameters.AddWithValue("@State", Me.txtstate.Text)
                cmd.Parameters.AddWithValue("@Phone", Me.txtphone.Text)
                cmd.Parameters.AddWithValue("@Mobile", Me.txtmobile.Text)
                cmd.Parameters.AddWithValue("@Email", Me.txtemail.Text)


                ' A masked date box that was left empty reads "/  /" after trimming and is sent as
                ' DBNull. An unticked box sends DBNull for both the number and the date. The CST
                ' and service-tax blocks below follow the same rule.
                If chkgst.Checked = True Then
                    cmd.Parameters.AddWithValue("@GstNo", Me.txtgst.Text)
                    If mktgstdate.Text.Trim <> "/  /" Then
                        ' Reformats the masked date into day, abbreviated month name and year
                        ' before it is passed as text.
                        cmd.Parameters.AddWithValue("@GstDt", VB6.Format(mktgstdate.Text, "dd/mmm/yyyy"))
                    Else
                        cmd.Parameters.AddWithValue("@GstDt", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@GstDt", DBNull.Value)
                    cmd.Parameters.AddWithValue("@GstNo", DBNull.Value)

                End If

                If chkcst.Checked = True Then
                    cmd.Parameters.AddWithValue("@CstNo", Me.txtcst.Text)
                    If mktcstdate.Text.Trim <> "/  /" Then
                        cmd.Parameters.AddWithValue("@CstDt", VB6.Format(mktcstdate.Text, "dd/mmm/yyyy"))
                    Else
                        cmd.Parameters.AddWithValue("@CstDt", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@CstDt", DBNull.Value)
                    cmd.Parameters.AddWithValue("@CstNo", DBNull.Value)

                End If

                If chkstax.Checked = True Then
                    cmd.Parameters.AddWithValue("@StNo", Me.txtstax.Text)
                    If mktstaxdate.Text.Trim <> "/  /" Then
                        cmd.Parameters.AddWithValue("@StDt", VB6.Format(mktstaxdate.Text, "dd/mmm/yyyy"))
                    Else
                        cmd.Parameters.AddWithValue("@StDt", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@StDt", DBNull.Value)
                    cmd.Parameters.AddWithValue("@StNo", DBNull.Value)

                End If

                cmd.Parameters.AddWithValue("@PanNo", Me.txtpanno.Text)
                cmd.Parameters.AddWithValue("@Other", Me.txtother.Text)

                ' The opening balance is passed as raw text. Its debit or credit side comes from
                ' cd1 through @CrDr.
                cmd.Parameters.AddWithValue("@OpeBal", Me.txtbal.Text)
                cmd.Parameters.AddWithValue("@CrDr", cd1)
                cmd.Parameters.AddWithValue("@BilSta", Convert.ToString(chk1))
                cmd.Parameters.AddWithValue("@SaleStaId", SaleStaCd.ToString)
                cmd.Parameters.AddWithValue("@Grprate", rt1)
                cmd.Parameters.AddWithValue("@DueDay", Me.txtduedays.Text)
                cmd.Parameters.AddWithValue("@DuePer", Me.txtdueper.Text)
                cmd.Parameters.AddWithValue("@Area", Me.txtarea.Text)
                cmd.Parameters.AddWithValue("@Broker", Me.txtbroker.Text)
                cmd.Parameters.AddWithValue("@SalesMan", Me.txtsalesman.Text)
                cmd.Parameters.AddWithValue("Authnm", Me.txtauthname.Text)
                cmd.Parameters.AddWithValue("@Refnm", Me.txtrefname.Text)
                cmd.Parameters.AddWithValue("@Bankdet", Me.txtbankdet.Text)
                cmd.Parameters.AddWithValue("@Other1", Me.txtother1.Text)
                cmd.Parameters.AddWithValue("@Other2", Me.txtother2.Text)
                cmd.Parameters.AddWithValue("@Other3", Me.txtother3.Text)
                cmd.Parameters.AddWithValue("@Other4", Me.txtother4.Text)
                cmd.Parameters.AddWithValue("@Other5", Me.txtother5.Text)

                cmd.Parameters.AddWithValue("@Creditlimit", CreditBal)
                cmd.Parameters.AddWithValue("@ExpPercentage", ExpBal)
                cmd.Parameters.AddWithValue("@Salelimit", Salebal)
                cmd.Parameters.AddWithValue("@Purlimit", PurchaseBal)

                cmd.Parameters.AddWithValue("@tablename", "Ledger")
                cmd.Parameters.AddWithValue("@CdUser", Convert.ToString(UserCode))
                ' The user timestamp is sent as formatted text rather than as a DateTime
                ' parameter.
                Dim sqldateTime As String = VB6.Format(DateTime.Now, "dd-mmm-yyyy hh:mm:ss")
                cmd.Parameters.AddWithValue("@UserDt", sqldateTime)
                cmd.Parameters.AddWithValue("@Host", Convert.ToString(host1))
                cmd.Parameters.AddWithValue("@check", "insert")

                If chkDeactive.Checked = True Then
                    cmd.Parameters.AddWithValue("@Deactive", "Y")
                Else
                    cmd.Parameters.AddWithValue("@Deactive", "N")
                End If

                ' An account needing approval is saved with @Approve "0", otherwise with "1".
                If IsApproveAccount = True Then
                    cmd.Parameters.AddWithValue("@Approve", "0")
                Else
                    cmd.Parameters.AddWithValue("@Approve", "1")

                End If
                cmd.Parameters.AddWithValue("@BLPLTR", typebllpltr)

                ' Closing first ensures Open is not called on an already open connection, which
                ' SqlConnection rejects. RowCnt is the only result checked later to decide whether
                ' the insert succeeded.
                cn.Close()
                cn.Open()
                Dim RowCnt As Integer = 0
                RowCnt = Convert.ToInt32(cmd.ExecuteNonQuery())
                cn.Close()


                'code for insert opening balance in TrnLedger value
                Dim AccFd As String
                ' The opening-balance row is dated at the start of the accounting period, written
                ' as yyyy-mm-dd.
                AccFd = VB6.Format(AccPeriodFromDt, "yyyy-mm-dd")

                ' cd1 decides which column holds the balance. With a balance of 500, "D" stores
                ' DrAmt 500 and CrAmt 0, while "C" stores DrAmt 0 and CrAmt 500. Any other value
                ' writes no opening row.
                If (cd1 = "D") Then


                    cmd = New SqlCommand("insert into " & _
                                         "TrnLedger" & _
                                         "(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA)" & _
                                         " values('000000','Opn','1','OpnBal',@LedDt,@CdAcc,@CdRef,@Amt,'0','','',Null,'0','','LED')", cn)
                    cmd.Parameters.AddWithValue("@LedDt", AccFd.ToString)
                    cmd.Parameters.AddWithValue("@CdAcc", Convert.ToString(txtledgercode.Text))
                    ' A Nothing CdOpn is sent as an empty string rather than as a missing
                    ' parameter.
                    cmd.Parameters.AddWithValue("@CdRef", If(CdOpn, ""))
                    cmd.Parameters.AddWithValue("@Amt", txtbal.Text.ToString)
                    cn.Open()
                    cmd.ExecuteNonQuery()
                    cn.Close()


                Else
                    If (cd1 = "C") Then


                        cmd = New SqlCommand("insert into " & _
                                             "TrnLedger" & _
                                             "(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA)" & _
                                             " values('000000','Opn','1','OpnBal',@LedDt,@CdAcc,@CdRef,'0',@Amt,'','',Null,'0','','LED')", cn)
                        cmd.Parameters.AddWithValue("@LedDt", AccFd.ToString)
                        cmd.Parameters.AddWithValue("@CdAcc", Convert.ToString(txtledgercode.Text))
                        cmd.Parameters.AddWithValue("@CdRef", If(CdOpn, ""))
                        cmd.Parameters.AddWithValue("@Amt", txtbal.Text.ToString)
                        cn.Open()
                        cmd.ExecuteNonQuery()
                        cn.Close()
                    End If
                End If
                ' The log is written while ConCommit is freshly opened and is closed straight
                ' after. The 0 and "C" arguments are passed as they stand.
                ConCommit.Close()
                ConCommit.Open()
                InsertLog("Ledger Master", txtlegnme.Text.Trim, Convert.ToString(txtledgercode.Text), 0, "C")
                ConCommit.Close()

                'SMS WORK: LEDGER MASTER: ON INSERT BUTTON CLICK
                'SMS WORK: CREATING SMS STRING to INSERT IN MSTLEDGER OTHERS BRANCH
                InsStr = " CdLed, FolioNo, LedNmE, AliasE, AccTy, CdGrp, CdSub, Address1, Address2, City, " & _
                        "District, State, Phone, Mobile, Email, GstNo, GstDt, CstNo, " & _
                        " CstDt, StNo, StDt, PanNo, Other, OpeBal, CrDr, BilSta, SalTp, SalSta, " & _
                        "DuePer, Grprate, DueDay, Area, Broker, SalesMan, Authnm, Refnm, Bankdet, " & _
                        " Other1, Other2, Other3, Other4, Other5, TableName, Status, SysStatus, " & _
                        "CdUser, UserDt, Remk, Host, Purbal, Purretbal, Salebal, Saleretbal, Receiptbal, " & _
                        " Paymentbal, Creditlimit, Salelimit, Purchaselimit, SaleStaId, Deactive, ExpPercentage, BLPLTR, Approve "
                'SMS WORK: INSERT INTO MSTLEDGER OTHERS BRANCH
                If ChkAllType.Checked = False Then

                    ' The same column list is used for both the INSERT and the SELECT, so the
                    ' columns match by position and the new MstLedger row is copied unchanged.
                    ' This copy is made only when ChkAllType is unticked. Single quotes in the
                    ' code are doubled for the literal, so O'K becomes 'O''K'.
                    sql = "insert into sms001.dbo.MstLedger " & _
                    "(" & InsStr & ") " & _
                    " SELECT  " & InsStr & " FROM MstLedger where cdled='" & txtledgercode.Text.Replace("'", "''") & "'"

                    ' Runs on cn1, not on cn, so the copy does not depend on cn's open or closed
                    ' state.
                    cn1.Execute(sql)
                End If

                'SMS WORK: BEGIN: FETCH THE SHORT NAME, WHERE WE ARE LOGIN
                'FETCHING MSTCMP SHORTNAME
                Dim SCmd As New SqlCommand("SELECT ShortName FROM MstCmp where CmpNo=@CmpNo", cn)
                ' A Nothing branchno is sent as "" so the parameter always has a value.
                SCmd.Parameters.AddWithValue("@CmpNo", If(Convert.ToString(branchno), ""))
                cn.Close()
                cn.Open()
                ' NullStr turns the scalar result into SName, which is empty-safe through
                ' If(SName, "") below.
                SName = NullStr(SCmd.ExecuteScalar())
                cn.Close()

                'SMS WORK: UPDATE MSTLEDGER WITH CURRENT SHORTNAME, IN OTHERS BRANCH
                sql = "update sms001.dbo.MstLedger " & _
                        "set ShortName=@ShortName " & _
                        "where CdLed =@CdLed"

                ' This update runs whether or not the copy above was made. When no sms001 row has
                ' this code, it affects no rows.
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ShortName", If(SName, ""))
                cmd.Parameters.AddWithValue("@CdLed", txtledgercode.Text)
                cn.Close()
                cn.Open()
                Dim RowCnt1 As Integer = 0
                RowCnt1 = cmd.ExecuteNonQuery()


                'SMS WORK: END ALL WORK

                If RowCnt > 0 Then
                    ' Success depends only on the stored procedure's row count. The
                    ' opening-balance insert, the log and the copy steps do not affect it.
                    MsgBox(("Data Is Inserted Sucessfully"), MsgBoxStyle.OkOnly, MsgTitle)

                    SMSProcess()   '   SMS WORK: SMS PROCESSING

                    ' The form is reset for the next entry: ChkAllType is re-enabled and unticked,
                    ' the fields are cleared, code() runs again, both grids are refreshed, and the
                    ' purchase type controls are hidden.
                    ChkAllType.Enabled = True
                    ChkAllType.Checked = False

                    clear()
                    code()
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                    lbltype.Visible = False
                    cmbtype.Visible = False
                End If
                ' Closes the connection opened for the ShortName update, whichever way the success
                ' check went.
                cn.Close()


            End If

        End If


    End Sub

End Class
End Namespace
