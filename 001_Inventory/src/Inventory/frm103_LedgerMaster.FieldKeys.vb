' Handles keyboard navigation and per-field checks on the ledger master form, and works out an
' account's running balance. Most KeyPress handlers test for Enter (key code 13), set a prompt in
' LBMessage and move focus to the next control in a fixed chain. Some first swap the key through
' onlynum, onlynumber or TxtCase; others test the raw key and convert it afterwards. showbal,
' changelabel and changecheck share the form-level cn, cmd and dr, closing and reopening cn around
' each read, so none of them may be called while another reader on cn is still in use. newentry
' resets the form to insert mode, which txtlegnme_KeyPress checks.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Enter here moves to the sales limit box rather than to another of the numbered other fields.
    ''' </summary>
    Private Sub txtother5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtother5.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Sales Limit"
            txtsalelimit.Focus()
        End If
    End Sub

    Private Sub txtcreditlimit_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcreditlimit.KeyPress
        ' The onlynumber result replaces the key before the Enter test, so Enter moves on only if
        ' onlynumber returns 13 for it.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtcreditlimit))
        If Asc(e.KeyChar) = 13 Then
            ' The expense percentage box is the next stop only while it is shown; otherwise Enter
            ' returns to the tab control.
            If txtExpPercentage.Visible = True Then
                txtExpPercentage.Focus()
            Else
                tbc.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs three checks in order and stops at the first failure, sending focus back to the box; on
    ''' any failure the box keeps the colour it was given on Enter.
    ''' </summary>
    Private Sub txtother5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtother5.Leave
        Dim str5 As String

        str5 = ""
        ' Substring(0, 2) is taken on the untrimmed text, but the trimmed length being over 1
        ' means the raw text holds at least two characters, so the call cannot run past the end.
        If txtother5.Text.Trim.Length > 1 Then
            str5 = txtother5.Text.Substring(0, 2)
        End If

        ' The first two raw characters must be numeric. For example "24ABC" passes, while " 24ABC"
        ' fails because str5 is " 2", which trims to one character. A trimmed value of one
        ' character or less skips this check entirely.
        If txtother5.Text.Trim.Length > 1 AndAlso Not (str5.Trim.Length >= 2 AndAlso IsNumeric(str5)) Then
            MsgBox("Check State Code ! ! ! Space Not Allowed  ! ! ! ")
            txtother5.Focus()
            Exit Sub
        End If

        ' StxNo comes from outside this form; the entry is rejected when its trimmed value matches
        ' StxNo's trimmed value.
        If txtother5.Text.Trim.Length > 1 AndAlso txtother5.Text.Trim = StxNo.Trim Then
            MsgBox("Can't Enter Company's GST No ! ! ! ")
            txtother5.Focus()
            Exit Sub
        End If

        ' Looks for another ledger already holding this value. Excluding the current ledger name
        ' lets an existing ledger be saved again with its own number. The query matches on the
        ' untrimmed text, unlike the two trimmed checks above.
        If txtother5.Text.Trim <> "" Then
            sql = "Select LedNme From MstLedger Where other5=@other5 and LedNme <> @lednme"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@other5", txtother5.Text)
            cmd.Parameters.AddWithValue("@lednme", txtlegnme.Text)
            ' Opens cn only when it is closed, so an open connection is reused rather than closed
            ' first.
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' ExecuteScalar returns the first column of the first row, or Nothing when no row
            ' matches, so any match counts as a duplicate and its ledger name is shown.
            If Not cmd.ExecuteScalar Is Nothing Then
                MsgBox("Duplicate GST No Found For [" & cmd.ExecuteScalar & "]")
                txtother5.Focus()
                Exit Sub
            End If
        End If
        txtother5.BackColor = lo_txt
    End Sub
    Private Sub txtcreditlimit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcreditlimit.Enter
        txtcreditlimit.BackColor = go_txt
    End Sub
    Private Sub txtcreditlimit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcreditlimit.Leave
        txtcreditlimit.BackColor = lo_txt
    End Sub
    Private Sub txtexppercentage_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExpPercentage.Enter
        txtExpPercentage.BackColor = go_txt
    End Sub
    Private Sub txtexppercentage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExpPercentage.Leave
        txtExpPercentage.BackColor = lo_txt
    End Sub
    ''' <summary>
    ''' Looks up the code of the ledger selected in lboxledger, reads its stored balance columns,
    ''' and writes the net balance to lbllastbal with a Cr. or Dr. suffix. ChkAllType picks the same
    ''' fixed database that the name lookup uses.
    ''' </summary>
    Sub showbal()
        Dim dblopbal As Double = 0
        Dim dblpurbal As Double = 0
        Dim dblpurretbal As Double = 0
        Dim dblSalebal As Double = 0
        Dim dblsaleretbal As Double = 0
        Dim strCrDr As String = ""
        Dim dbltotdr As Double
        Dim dbltotcr As Double = 0
        Dim dblrcptbal As Double = 0
        Dim dblpaybal As Double = 0
        Dim dbloutbal As String
        If Not (ChkAllType.Checked = True) Then
            cmd = New SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
        Else
            cmd = New SqlCommand("select cdled from sms001.dbo.mstledger where lednme=@lednme", cn)
        End If
        ' The selected list text is used as the name, so the result depends on an item being
        ' selected in lboxledger.
        cmd.Parameters.AddWithValue("@lednme", lboxledger.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ledcd = dr.GetInt64(0)
        Else
            ledcd = ""
        End If
        cn.Close()

        If Not (ChkAllType.Checked = True) Then
            cmd = New SqlCommand("select opebal,Purbal,Purretbal,Salebal,Saleretbal,Receiptbal,Paymentbal,CrDr from mstledger where cdled = @cdled", cn)
        Else
            cmd = New SqlCommand("select opebal,Purbal,Purretbal,Salebal,Saleretbal,Receiptbal,Paymentbal,CrDr from sms001.dbo.mstledger where cdled = @cdled", cn)
        End If
        cmd.Parameters.AddWithValue("@cdled", ledcd)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' A column that is null, or holds a single space, counts as zero. Convert.ToString
            ' turns a DBNull into an empty string, so the null test is what catches it.
            If (Convert.ToString(dr.GetValue(0)) <> " ") And (Not IsDBNull(dr.GetValue(0))) Then
                dblopbal = dr.GetDouble(0)
            Else
                dblopbal = 0
            End If
            If (Convert.ToString(dr.GetValue(1)) <> " ") And (Not IsDBNull(dr.GetValue(1))) Then
                dblpurbal = dr.GetDouble(1)
            Else
                dblpurbal = 0
            End If
            If (Convert.ToString(dr.GetValue(2)) <> " ") And (Not IsDBNull(dr.GetValue(2))) Then
                dblpurretbal = dr.GetDouble(2)
            Else
                dblpurretbal = 0
            End If
            If (Convert.ToString(dr.GetValue(3)) <> " ") And (Not IsDBNull(dr.GetValue(3))) Then
                dblSalebal = dr.GetDouble(3)
            Else
                dblSalebal = 0
            End If
            If (Convert.ToString(dr.GetValue(4)) <> " ") And (Not IsDBNull(dr.GetValue(4))) Then
                dblsaleretbal = dr.GetDouble(4)
            Else
                dblsaleretbal = 0
            End If
            If (Convert.ToString(dr.GetValue(5)) <> " ") And (Not IsDBNull(dr.GetValue(5))) Then
                dblrcptbal = dr.GetDouble(5)
            Else
                dblrcptbal = 0
            End If
            If (Convert.ToString(dr.GetValue(6)) <> " ") And (Not IsDBNull(dr.GetValue(6))) Then
                dblpaybal = dr.GetDouble(6)
            Else
                dblpaybal = 0
            End If
            ' A missing or blank CrDr leaves strCrDr as a single space, which matches neither case
            ' below, so the opening balance keeps its stored sign.
            If (Convert.ToString(dr.GetValue(7)) <> " ") And (Not IsDBNull(dr.GetValue(7))) Then
                strCrDr = dr.GetValue(7)

            Else
                strCrDr = " "
            End If
        End If
        cn.Close()
        ' A credit opening balance is negated so that credits and debits can be added on one
        ' scale; "D" keeps the stored sign.
        Select Case strCrDr
            Case "C"
                dblopbal = dblopbal * -1
            Case "D"
        End Select
        ' Purchases, sale returns and payments are summed as debits; sales, purchase returns and
        ' receipts are summed as credits. Each total is rounded to two places.
        dbltotdr = Format(dblpurbal + dblsaleretbal + dblpaybal, "0.00")
        dbltotcr = Format(dblSalebal + dblpurretbal + dblrcptbal, "0.00")

        ' For example, an opening balance of 1000 marked C becomes -1000. Purchases of 200 plus
        ' payments of 300 make 500 in debits, sales of 800 plus receipts of 100 make 900 in
        ' credits, and -1000 + 900 - 500 = -600, so the label reads "600.00 Cr.".
        dbloutbal = Format(Math.Abs(dblopbal + dbltotcr - dbltotdr), "0.00")
        If dblopbal + dbltotcr - dbltotdr < 0 Then
            lbllastbal.Text = dbloutbal & " Cr."
        Else
            lbllastbal.Text = dbloutbal & " Dr."
        End If

    End Sub
    Private Sub txtlegnme_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtlegnme.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Account Type"
            comboacctype.Focus()
            ' Only in insert mode, Enter copies the trimmed name into the alias box, overwriting
            ' anything already typed there.
            If lblmode.Text = "INSERT MODE" Then
                txtaliase.Text = txtlegnme.Text.Trim
            End If
        End If
    End Sub
    Private Sub txtphone_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtphone.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Mobile No."
            txtmobile.Focus()
        End If
        ' As in the mobile box, the Enter test runs on the raw key before onlynum replaces it.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checking enables the number and date fields and moves focus to the number; unchecking
    ''' disables both and clears them, so a cleared registration leaves no stale number behind. The
    ''' CST and STax handlers below follow the same pattern.
    ''' </summary>
    Private Sub chkgst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkgst.CheckedChanged
        If chkgst.Checked = True Then
            txtgst.Enabled = True
            mktgstdate.Enabled = True
            LBMessage.Text = "Enter The GST No."
            txtgst.Focus()
        Else
            txtgst.Enabled = False
            mktgstdate.Enabled = False
            txtgst.Text = ""
            mktgstdate.Text = ""
        End If
    End Sub
    Private Sub chkcst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkcst.CheckedChanged
        If chkcst.Checked = True Then
            txtcst.Enabled = True
            LBMessage.Text = "Enter The CST No."
            txtcst.Focus()
            mktcstdate.Enabled = True
        Else
            txtcst.Enabled = False
            mktcstdate.Enabled = False
            txtcst.Text = ""
            mktcstdate.Text = ""
        End If
    End Sub
    Private Sub chkstax_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkstax.CheckedChanged
        If chkstax.Checked = True Then
            txtstax.Enabled = True
            LBMessage.Text = "Enter The STax No."
            txtstax.Focus()
            mktstaxdate.Enabled = True
        Else
            txtstax.Enabled = False
            mktstaxdate.Enabled = False
            txtstax.Text = ""
            mktstaxdate.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Returns the ProValT text stored for the given property name on the LEDGER form, or an empty
    ''' string when there is no such row.
    ''' </summary>
    Function changelabel(ByVal label As String) As String
        Dim str As String = ""
        cmd = New SqlCommand("select ProValT from MstProperty where ProNm=@pronm and ProForm ='LEDGER'", cn)
        cmd.Parameters.AddWithValue("@pronm", label)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            str = dr.GetString(0)
        End If
        cn.Close()
        Return str
    End Function
    ''' <summary>
    ''' Returns the ProValN number for the given property, restricted to rows with ProDsp 'LN',
    ''' converted to a string; returns an empty string when there is no row.
    ''' </summary>
    Function changecheck(ByVal check As String) As String
        Dim str As String = ""
        cmd = New SqlCommand("select ProValN from MstProperty where ProNm=@pronm and ProForm='LEDGER' and ProDsp='LN'", cn)
        cmd.Parameters.AddWithValue("@pronm", check)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            str = dr.GetDouble(0)
        End If
        cn.Close()
        Return str
    End Function

    Private Sub tbc_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbc.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' The next field depends on the caption of the selected tab. Any tab other than the
            ' two named here goes to txtother1, with a prompt built from lbother1's caption.
            If tbc.SelectedTab.Text.Trim = "Address/Registration" Then
                LBMessage.Text = "Enter The Address-1"
                txtaddress1.Focus()
            ElseIf tbc.SelectedTab.Text.Trim = "Account/Personal" Then
                LBMessage.Text = "Enter The Balance"
                txtbal.Focus()
            Else
                LBMessage.Text = "Enter The " & lbother1.Text
                txtother1.Focus()
            End If

        End If
    End Sub

    Private Sub Gridtxt12_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxt12.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Sub-Group Name"
            ' Focus moves to the sub-group box before gridvis is called on the group box.
            Gridtxt13.Focus()
            Gridtxt12.gridvis()
        End If
    End Sub

    Private Sub Gridtxt13_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxt13.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = ""
            Gridtxt13.gridvis()
            tbc.Focus()
        End If
    End Sub


    Private Sub txtbal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbal.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtbal))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The CR/DR"
            combocrdr.Focus()
        End If
    End Sub

    Private Sub txtduedays_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtduedays.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Due Per(%)"
            txtdueper.Focus()
        End If
        ' The Enter test runs on the raw key; onlynum replaces the key afterwards.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))

    End Sub

    Private Sub txtemail_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtemail.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Checked The GST"
            chkgst.Focus()
        End If
    End Sub

    Private Sub chkgst_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkgst.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The CST"
            chkcst.Focus()
        End If
    End Sub

    Private Sub chkcst_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkcst.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The STax"
            chkstax.Focus()
        End If
    End Sub

    Private Sub chkstax_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkstax.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The PAN No."
            txtpanno.Focus()
        End If

    End Sub

    Private Sub combocrdr_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles combocrdr.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Checked Bill To Bill"
            chbbill.Focus()
        End If

    End Sub

    Private Sub chbbill_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chbbill.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Select The Sale Type"
            combosaletype.Focus()
        End If

    End Sub

    Private Sub combosaletype_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles combosaletype.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' The sale status combo is skipped when it is hidden, so Enter goes straight to the
            ' group rate.
            If combosalestatus.Visible = True Then
                LBMessage.Text = "Select The Sale Status"
                combosalestatus.Focus()
            Else
                LBMessage.Text = "Select The Group Rate"
                combogrprate.Focus()
            End If
        End If
    End Sub

    Private Sub combogrprate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles combogrprate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Due Days"
            txtduedays.Focus()
        End If
    End Sub


    Private Sub txtbroker_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbroker.KeyPress
        e.KeyChar = Chr(TxtCase(txtbroker, Asc(e.KeyChar), "T"))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Salesman"
            txtsalesman.Focus()
        End If
    End Sub

    Private Sub txtsalesman_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsalesman.KeyPress
        e.KeyChar = Chr(TxtCase(txtsalesman, Asc(e.KeyChar), "T"))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Author Name"
            txtauthname.Focus()
        End If
    End Sub

    Private Sub txtauthname_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtauthname.KeyPress
        e.KeyChar = Chr(TxtCase(txtauthname, Asc(e.KeyChar), "T"))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Reference Name"
            txtrefname.Focus()
        End If
    End Sub

    Private Sub txtrefname_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrefname.KeyPress
        e.KeyChar = Chr(TxtCase(txtrefname, Asc(e.KeyChar), "T"))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Bank Details"
            txtbankdet.Focus()
        End If
    End Sub
    Private Sub txtother3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtother3.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The " & lbother4.Text
            txtother4.Focus()
        End If
    End Sub

    Private Sub txtother4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtother4.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The " & lbother5.Text
            txtother5.Focus()
        End If
    End Sub

    Private Sub txtother_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtother.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = ""
            ' The Leave handler of this box also moves focus, to the save button.
            tbc.Focus()
        End If
    End Sub

    Private Sub txtbankdet_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbankdet.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The A/c No."
            ' As with txtother, this box's Leave handler also calls btnsave1.Focus.
            txtaccno.Focus()
        End If
    End Sub
    Public Function INIRead(ByVal INIPath As String, ByVal SectionName As String, _
                            ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim i As Integer
        Dim lpReturnedString As String

        ' GetPrivateProfileString fills the 1024-character buffer and returns the number of
        ' characters it copied, excluding the terminating null. A longer value is cut to fit the
        ' buffer.
        lpReturnedString = Space$(1024)
        i = GetPrivateProfileString(SectionName, KeyName, DefaultValue, _
                                    lpReturnedString, lpReturnedString.Length, INIPath)
        ' Only the copied characters are kept. A missing key yields DefaultValue, and an empty
        ' result gives "".
        If i > 0 Then
            INIRead = lpReturnedString.Substring(0, i)
        Else
            INIRead = ""
        End If
    End Function
    Public Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, _
                        ByVal KeyName As String, ByVal TheValue As String)
        ' The return value of WritePrivateProfileString is ignored, so a failed write goes
        ' unreported.
        WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub

    ''' <summary>
    ''' Every change to the text, keystroke by keystroke, is written to the District key of the
    ''' Dist_ledger section in the file at sPath. Clearing the box stores a fixed default name
    ''' instead of an empty value.
    ''' </summary>
    Private Sub txtdistrict_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdistrict.TextChanged
        If txtdistrict.Text = "" Then
            INIWrite(sPath, "Dist_ledger", "District", "Surat")
        Else
            INIWrite(sPath, "Dist_ledger", "District", txtdistrict.Text)
        End If
    End Sub

    ''' <summary>
    ''' The same scheme as the district box, writing to the State key and storing a fixed default
    ''' name when the box is empty.
    ''' </summary>
    Private Sub txtstate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtstate.TextChanged
        If txtstate.Text = "" Then
            INIWrite(sPath, "Dist_ledger", "State", "Gujarat")
        Else
            INIWrite(sPath, "Dist_ledger", "State", txtstate.Text)
        End If
    End Sub

    Private Sub txtaliase_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtaliase.KeyPress
        ' Unlike the other boxes, this one hands the key code to key13 and sets no prompt of its
        ' own.
        key13(Asc(e.KeyChar))
    End Sub

    Private Sub mktgstdate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mktgstdate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Checked The CST"
            chkcst.Focus()
        End If
    End Sub

    Private Sub mktcstdate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mktcstdate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Checked The STax"
            chkstax.Focus()
        End If
    End Sub

    Private Sub mktstaxdate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mktstaxdate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The PAN No."
            txtpanno.Focus()
        End If

    End Sub
    ''' <summary>
    ''' clear and code run first, then the lookup flag is reset so that lookups and showbal read
    ''' cn's own database. The INSERT MODE label is what txtlegnme_KeyPress checks before copying
    ''' the name into the alias box.
    ''' </summary>
    Sub newentry()
        clear()
        code()
        ChkAllType.Checked = False
        ChkAllType.Enabled = True
        lblmode.Text = "INSERT MODE"
        txtlegnme.Focus()
        Gridtxt12.gridvis()
        Gridtxt13.gridvis()
        lbltype.Visible = False
        cmbtype.Visible = False
    End Sub

End Class
End Namespace
