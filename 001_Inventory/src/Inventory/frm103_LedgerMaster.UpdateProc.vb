' Updates an existing ledger account from the form's fields, then rebuilds that account's
' opening-balance entry. updateproc asks for confirmation and turns the limit boxes into numbers.
' It resolves the sale-type id and group code through short queries, then passes the fields to the
' insupdledger stored procedure with @check set to update. It then looks for the account's 'Opn'
' row in TrnLedger at the accounting period start and replaces or inserts it, logs the edit and
' resets the form. The combo handlers keep acc and cd current; the shared cn, cmd and dr carry
' every query, and cn is closed before each reopen.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form


    Public Sub updateproc()
        If MsgBox("Are You Sure Want To Update", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            Dim Lcsale, Lcpur, LcCr, LcExpPer As Double
            Dim TrnDt, LblDt As String
            Dim ExpPer As String

            Dim LcSql1 As String

            If txtsalelimit.Text = "" Then
                Lcsale = 0
            Else
                Lcsale = Convert.ToDouble(txtsalelimit.Text)
            End If
            If txtpurlimit.Text = "" Then
                Lcpur = 0
            Else
                Lcpur = Convert.ToDouble(txtpurlimit.Text)
            End If
            If txtcreditlimit.Text = "" Then
                LcCr = 0
            Else
                LcCr = Convert.ToDouble(txtcreditlimit.Text)
            End If
            If txtExpPercentage.Text = "" Then
                LcExpPer = 0
            Else
                LcExpPer = Convert.ToDouble(txtExpPercentage.Text)
            End If


            ' LcSql1 stays empty unless the account type is PURCHASE BOOK and the type combo is
            ' showing. Only BL, PL or TR are accepted; any other text also leaves it empty, and
            ' that value is sent as @BLPLTR.
            LcSql1 = ""
            If comboacctype.Text = "PURCHASE BOOK" Then
                If cmbtype.Visible = True Then
                    If cmbtype.Text = "BL" Then
                        LcSql1 = "BL"
                    ElseIf cmbtype.Text = "PL" Then
                        LcSql1 = "PL"
                    ElseIf cmbtype.Text = "TR" Then
                        LcSql1 = "TR"
                    End If
                End If
            End If
            ' If MstGen has no SALE TYPE row with this name, LcSalesTaxId stays "". A DBNull id
            ' becomes "0". Otherwise the id is read as a 32-bit integer and converted to text.
            Dim LcSalesTaxId As String = ""
            ' cn is closed first because SqlConnection.Open throws when the connection is already
            ' open. The same close-then-open pairing recurs before every query below.
            cn.Close()
            cmd = New SqlClient.SqlCommand("SELECT MstID FROM dbo.MstGen WHERE name=@name AND MstName = 'SALE TYPE'", cn)
            cmd.Parameters.AddWithValue("@name", combosaletype.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    LcSalesTaxId = CStr(dr.GetInt32(0))
                Else
                    LcSalesTaxId = CStr(0)
                End If
            End If
            cn.Close()

            btnsave1.Enabled = True
            ' Copies the current form-level selections so the parameters below use the values held
            ' at this moment. cd1, set from cd by the Cr/Dr combo, later decides which amount
            ' column gets the opening balance.
            acc1 = acc
            cd1 = cd
            sl1 = sl
            rt1 = rt
            chk1 = chk
            ' combo runs after group and subgroup. When it finds a MstGrp row for the selected
            ' account type, it sets grp, which is sent as @CdGrp.
            group()
            subgroup()
            combo()
            ' One stored procedure serves both insert and update, and the @check value "update"
            ' selects the path. Parameters are added by name, so their order here does not matter
            ' to the procedure.
            cmd = New SqlClient.SqlCommand("insupdledger", cn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@CdLed", Convert.ToString(txtledgercode.Text))
            cmd.Parameters.AddWithValue("@AccNo", Convert.ToString(txtaccno.Text))
            cmd.Parameters.AddWithValue("@LedNme", (txtlegnme.Text.Trim))
            cmd.Parameters.AddWithValue("@Aliase", txtaliase.Text)
            cmd.Parameters.AddWithValue("@AccTy", acc1)
            cmd.Parameters.AddWithValue("@CdGrp", grp)
            cmd.Parameters.AddWithValue("@CdSub", subgrp)
            cmd.Parameters.AddWithValue("@Address1", txtaddress1.Text)
            cmd.Parameters.AddWithValue("@Address2", txtaddress2.Text)
            cmd.Parameters.AddWithValue("@City", txtcity.Text)
            cmd.Parameters.AddWithValue("@District", txtdistrict.Text)
            cmd.Parameters.AddWithValue("@State", txtstate.Text)
            cmd.Parameters.AddWithValue("@Phone", txtphone.Text)
            cmd.Parameters.AddWithValue("@Mobile", txtmobile.Text)
            cmd.Parameters.AddWithValue("@Email", txtemail.Text)
            ' For each tax registration, an unchecked box sends both the number and the date as
            ' DBNull. A checked box sends the number, and the date stays DBNull when the masked
            ' box still shows only its empty "/  /" pattern.
            If chkgst.Checked = True Then
                cmd.Parameters.AddWithValue("@GstNo", txtgst.Text)
                If mktgstdate.Text.Trim <> "/  /" Then
                    ' A filled date is reformatted with VB6.Format into day/abbreviated-month/year
                    ' text before it is passed.
                    cmd.Parameters.AddWithValue("@GstDt", VB6.Format(mktgstdate.Text, "dd/mmm/yyyy"))
                Else
                    cmd.Parameters.AddWithValue("@GstDt", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@GstDt", DBNull.Value)
                cmd.Parameters.AddWithValue("@GstNo", DBNull.Value)
            End If
            If chkcst.Checked = True Then
                cmd.Parameters.AddWithValue("@CstNo", txtcst.Text)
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
                cmd.Parameters.AddWithValue("@StNo", txtstax.Text)
                If mktstaxdate.Text.Trim <> "/  /" Then
                    cmd.Parameters.AddWithValue("@StDt", VB6.Format(mktstaxdate.Text, "dd/mmm/yyyy"))
                Else
                    cmd.Parameters.AddWithValue("@StDt", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@StDt", DBNull.Value)
                cmd.Parameters.AddWithValue("@StNo", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@PanNo", txtpanno.Text)
            cmd.Parameters.AddWithValue("@Other", txtother.Text)
            cmd.Parameters.AddWithValue("@OpeBal", txtbal.Text)
            cmd.Parameters.AddWithValue("@CrDr", cd1)
            cmd.Parameters.AddWithValue("@BilSta", Convert.ToString(chk1))
            cmd.Parameters.AddWithValue("@SaleStaId", LcSalesTaxId.ToString)
            cmd.Parameters.AddWithValue("@Grprate", rt1)
            cmd.Parameters.AddWithValue("@DueDay", txtduedays.Text)
            cmd.Parameters.AddWithValue("@DuePer", txtdueper.Text)
            cmd.Parameters.AddWithValue("@Area", txtarea.Text)
            cmd.Parameters.AddWithValue("@Broker", txtbroker.Text)
            cmd.Parameters.AddWithValue("@SalesMan", txtsalesman.Text)
            cmd.Parameters.AddWithValue("Authnm", txtauthname.Text)
            cmd.Parameters.AddWithValue("@Refnm", txtrefname.Text)
            cmd.Parameters.AddWithValue("@Bankdet", txtbankdet.Text)
            cmd.Parameters.AddWithValue("@Other1", txtother1.Text)
            cmd.Parameters.AddWithValue("@Other2", txtother2.Text)
            cmd.Parameters.AddWithValue("@Other3", txtother3.Text)
            cmd.Parameters.AddWithValue("@Other4", txtother4.Text)
            cmd.Parameters.AddWithValue("@Other5", txtother5.Text)
            cmd.Parameters.AddWithValue("@Creditlimit", LcCr)
            cmd.Parameters.AddWithValue("@ExpPercentage", LcExpPer)
            cmd.Parameters.AddWithValue("@Salelimit", Lcsale)
            cmd.Parameters.AddWithValue("@Purlimit", Lcpur)
            cmd.Parameters.AddWithValue("@tablename", "Ledger")
            cmd.Parameters.AddWithValue("@CdUser", Convert.ToString(UserCode))
            ' The audit timestamp is sent as preformatted text from the local clock, not as a
            ' DateTime value.
            Dim userdate As String = VB6.Format(System.DateTime.Now, "dd-mmm-yyyy hh:mm:ss")
            cmd.Parameters.AddWithValue("@UserDt", userdate)
            cmd.Parameters.AddWithValue("@Host", Convert.ToString(host1))
            cmd.Parameters.AddWithValue("@check", "update")
            If chkDeactive.Checked = True Then
                cmd.Parameters.AddWithValue("@Deactive", "Y")
            Else
                cmd.Parameters.AddWithValue("@Deactive", "N")
            End If
            ' The flag is inverted: accounts that need approval are sent "0", and all others are
            ' sent "1".
            If IsApproveAccount = True Then
                cmd.Parameters.AddWithValue("@Approve", "0")
            Else
                cmd.Parameters.AddWithValue("@Approve", "1")
            End If

            cmd.Parameters.AddWithValue("@BLPLTR", LcSql1.ToString)
            cn.Close()
            cn.Open()
            ' The procedure is run through ExecuteReader, but its result set is never read;
            ' closing cn on the next line discards it.
            dr = cmd.ExecuteReader
            cn.Close()

            ' Both the lookup date and the insert date come from AccPeriodFromDt in yyyy-mm-dd
            ' form, so @LedDt and @ExpPer always carry the same value here.
            ExpPer = VB6.Format(AccPeriodFromDt, "yyyy-mm-dd")

            LblDt = VB6.Format(AccPeriodFromDt, "yyyy-mm-dd")


            ' This finds the existing opening entry ('Opn') for this ledger code on the period
            ' start date. Its presence decides between replacing the row and inserting a first
            ' one.
            sql = "Select Entno,leddt From TrnLedger Where leddt= @LedDt and CdAcc= @CdAcc And Etyp='Opn'"

            cmd = New SqlClient.SqlCommand(sql, cn)
            AddOpnParameters(LblDt, ExpPer)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                TrnDt = dr(1)
                TrnDt = VB6.Format(TrnDt, "yyyy-mm-dd")

                ' Both sides are reformatted to yyyy-mm-dd before CDate, so any time part stored
                ' in leddt cannot make the comparison fail. A row matched by the query therefore
                ' normally takes this branch.
                If CDate(TrnDt) = CDate(LblDt) Then
                    ' Delete and insert travel in one batch, so the old opening row is removed
                    ' before its replacement is written. With cd1 "D" the balance goes into DrAmt
                    ' and CrAmt is '0'. If cd1 is neither D nor C, nothing is changed.
                    If cd1 = "D" Then

                        Dim LcSql As String
                        LcSql = " delete from trnledger where CdAcc= @CdAcc And Etyp='Opn' and LedDt=@LedDt"
                        LcSql = LcSql & " insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) " & _
                    "values('0000000','Opn','1','OpnBal',@ExpPer,@CdAcc,@CdRef,@Bal,'0','','',Null,'0','','LED')"
                        cmd = New SqlClient.SqlCommand(LcSql, cn)
                        AddOpnParameters(LblDt, ExpPer)
                        cn.Close()
                        cn.Open()
                        cmd.ExecuteNonQuery()
                        cn.Close()
                    ElseIf cd1 = "C" Then
                        Dim LcSql As String
                        ' This is the credit case: the same delete and insert, but with the
                        ' balance in CrAmt and DrAmt set to '0'.
                        LcSql = " delete from trnledger where CdAcc= @CdAcc And Etyp='Opn' and LedDt=@LedDt   "
                        LcSql = LcSql & " insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) " & _
                    "values('0000000','Opn','1','OpnBal',@ExpPer,@CdAcc,@CdRef,'0',@Bal,'','',Null,'0','','LED')"
                        cmd = New SqlClient.SqlCommand(LcSql, cn)
                        AddOpnParameters(LblDt, ExpPer)
                        cn.Close()
                        cn.Open()
                        cmd.ExecuteNonQuery()
                        cn.Close()

                    End If
                Else
                    ' Closing cn here also ends the open reader from the lookup, which has to
                    ' happen before another command can run on this connection. This path inserts
                    ' with the balance in DrAmt.
                    cn.Close()
                    cn.Open()
                    sql = " insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) " & _
               "values('0000000','Opn','1','OpnBal',@ExpPer,@CdAcc,@CdRef,@Bal,'0','','',Null,'0','','LED')"
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    AddOpnParameters(LblDt, ExpPer)
                    cmd.ExecuteNonQuery()
                    cn.Close()
                End If
            Else
                ' When there is no opening row yet, a new one is inserted on the debit or credit
                ' side according to cd1. Entno '0000000', Serial '1' and BillNo 'OpnBal' are fixed
                ' for every opening row.
                If cd1 = "D" Then
                    cmd = New SqlClient.SqlCommand("insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values('0000000','Opn','1','OpnBal',@ExpPer,@CdAcc,@CdRef,@Bal,'0','','',Null,'0','','LED')", cn)
                    AddOpnParameters(LblDt, ExpPer)
                    cn.Close()
                    cn.Open()
                    cmd.ExecuteNonQuery()
                ElseIf cd1 = "C" Then
                    cmd = New SqlClient.SqlCommand("insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values('0000000','Opn','1','OpnBal',@ExpPer,@CdAcc,@CdRef,'0',@Bal,'','',Null,'0','','LED')", cn)
                    AddOpnParameters(LblDt, ExpPer)
                    cn.Close()
                    cn.Open()
                    cmd.ExecuteNonQuery()
                End If
            End If

            ' The log entry is written while ConCommit is open. "E" is passed along with the
            ' trimmed ledger name and code, and the 0 is passed unchanged.
            ConCommit.Close()
            ConCommit.Open()
            InsertLog("Ledger Master", txtlegnme.Text.Trim, Convert.ToString(txtledgercode.Text), 0, "E")
            ConCommit.Close()

            MsgBox("Data Is Updated Sucessfully", , MsgTitle)
            ' After the success message, the form is reset: the type controls are hidden and
            ' unchecked, clear and code run, and both save and delete are disabled until new input
            ' arrives.
            SMSProcess()
            ChkAllType.Enabled = True
            ChkAllType.Checked = False
            lbltype.Visible = False
            cmbtype.Visible = False

            clear()
            code()


            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            btndelete1.Enabled = False
            btnsave1.Enabled = False
            cn.Close()

        End If


    End Sub

    ''' <summary>
    ''' Every opening-balance statement gets all five parameters, whether or not its SQL uses each
    ''' one. Extra parameters are declared but ignored by the batch. The balance is passed as the
    ''' raw text of txtbal.
    ''' </summary>
    Private Sub AddOpnParameters(ByVal LblDt As String, ByVal ExpPer As String)
        cmd.Parameters.AddWithValue("@CdAcc", Convert.ToString(txtledgercode.Text))
        cmd.Parameters.AddWithValue("@LedDt", LblDt)
        cmd.Parameters.AddWithValue("@ExpPer", ExpPer)
        ' If CdOpn is Nothing, the If operator substitutes an empty string, so @CdRef never gets a
        ' null reference.
        cmd.Parameters.AddWithValue("@CdRef", If(CdOpn, ""))
        cmd.Parameters.AddWithValue("@Bal", txtbal.Text.ToString)
    End Sub

    ''' <summary>
    ''' A duplicate ledger name is reported only by a message box. Nothing readable by the caller is
    ''' set, so control returns the same way in both cases.
    ''' </summary>
    Private Sub checkLed()
        sql = "select lednme from Mstledger where lednme=@LedNme"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNme", txtlegnme.Text.Trim)
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            MsgBox("Ledger Allready Exist")
            Exit Sub
        Else

        End If

    End Sub
    ''' <summary>
    ''' This looks up the group code whose GrpNme equals the selected account-type text. The code is
    ''' read as a 64-bit integer and stored as text in grp; if no row matches, grp keeps its
    ''' previous value.
    ''' </summary>
    Sub combo()

        cmd = New SqlClient.SqlCommand("select CdGrp from MstGrp where GrpNme = @GrpNme", cn)
        cmd.Parameters.AddWithValue("@GrpNme", Convert.ToString(comboacctype.SelectedItem))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            grp = Convert.ToString(dr.GetInt64(0))
        End If
        cn.Close()

    End Sub

    ''' <summary>
    ''' This maps the account-type text to a two-letter code in acc; for example, "SUNDRY DEBITORS"
    ''' sets "SD". For every listed type except AS PER GROUP, both grid text controls are emptied,
    ''' refreshed through gridvis and disabled. An unlisted item leaves acc unchanged.
    ''' </summary>
    Private Sub comboacctype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboacctype.SelectedIndexChanged
        If (comboacctype.SelectedItem) = "CASH BOOK" Then
            acc = "CB"
            Gridtxt12.TextBox1.Text = ""
            Gridtxt13.TextBox1.Text = ""
            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            Gridtxt12.Enabled = False
            Gridtxt13.Enabled = False
        ElseIf (comboacctype.SelectedItem) = "BANK BOOK" Then
            acc = "BB"
            Gridtxt12.TextBox1.Text = ""
            Gridtxt13.TextBox1.Text = ""
            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            Gridtxt12.Enabled = False
            Gridtxt13.Enabled = False
        ElseIf (comboacctype.SelectedItem) = "SUNDRY CREDITORS" Then
            acc = "SC"
            Gridtxt12.TextBox1.Text = ""
            Gridtxt13.TextBox1.Text = ""
            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            Gridtxt12.Enabled = False
            Gridtxt13.Enabled = False
        ElseIf (comboacctype.SelectedItem) = "SUNDRY DEBITORS" Then
            acc = "SD"
            Gridtxt12.TextBox1.Text = ""
            Gridtxt13.TextBox1.Text = ""
            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            Gridtxt12.Enabled = False
            Gridtxt13.Enabled = False
        ElseIf (comboacctype.SelectedItem) = "BROKER" Then
            acc = "BR"
            Gridtxt12.TextBox1.Text = ""
            Gridtxt13.TextBox1.Text = ""
            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            Gridtxt12.Enabled = False
            Gridtxt13.Enabled = False
        ElseIf (comboacctype.SelectedItem) = "SALESMAN" Then
            acc = "SM"
            Gridtxt12.TextBox1.Text = ""
            Gridtxt13.TextBox1.Text = ""
            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            Gridtxt12.Enabled = False
            Gridtxt13.Enabled = False
        ElseIf (comboacctype.SelectedItem) = "PURCHASE BOOK" Then
            acc = "PB"
            Gridtxt12.TextBox1.Text = ""
            Gridtxt13.TextBox1.Text = ""
            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            Gridtxt12.Enabled = False
            Gridtxt13.Enabled = False
        ElseIf (comboacctype.SelectedItem) = "SALES BOOK" Then
            acc = "SB"
            Gridtxt12.TextBox1.Text = ""
            Gridtxt13.TextBox1.Text = ""
            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            Gridtxt12.Enabled = False
            Gridtxt13.Enabled = False
        ElseIf (comboacctype.SelectedItem) = "J.V.BOOK" Then
            acc = "JB"
            Gridtxt12.TextBox1.Text = ""
            Gridtxt13.TextBox1.Text = ""
            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            Gridtxt12.Enabled = False
            Gridtxt13.Enabled = False
        ElseIf (comboacctype.SelectedItem) = "PROPRIETOR" Then
            acc = "PO"
            Gridtxt12.TextBox1.Text = ""
            Gridtxt13.TextBox1.Text = ""
            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            Gridtxt12.Enabled = False
            Gridtxt13.Enabled = False
        ElseIf (comboacctype.SelectedItem) = "PARTNER" Then
            acc = "PR"
            Gridtxt12.TextBox1.Text = ""
            Gridtxt13.TextBox1.Text = ""
            Gridtxt12.gridvis()
            Gridtxt13.gridvis()
            Gridtxt12.Enabled = False
            Gridtxt13.Enabled = False
        ElseIf (comboacctype.SelectedItem) = "AS PER GROUP" Then
            acc = "AS"
            Gridtxt12.Enabled = True
            Gridtxt13.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Sets cd to "D" or "C" for the Dr or Cr choice, which updateproc copies into cd1, and enables
    ''' saving. Any other item leaves cd as it was.
    ''' </summary>
    Private Sub combocrdr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combocrdr.SelectedIndexChanged
        If (combocrdr.SelectedItem) = "Dr" Then
            cd = "D"
            btnsave1.Enabled = True
        ElseIf (combocrdr.SelectedItem) = "Cr" Then
            cd = "C"
            btnsave1.Enabled = True
        End If

    End Sub


End Class
End Namespace
