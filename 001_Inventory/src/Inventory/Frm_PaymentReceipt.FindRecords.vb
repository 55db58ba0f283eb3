' Loads existing payment and receipt entries for viewing and editing, with the Payment/Contra or
' Receipt tab deciding the labels, Against choices and invoice tables used. findrecords runs a
' search command prepared elsewhere into the dgvsearch grid, and double-clicking a row passes its
' first cell, the entry number, to fillBuildData. fillBuildData checks reconciliation and fills
' the entry fields from TrnPayRec and ledger lookups. For a bill-to-bill party it calls fillMSF1
' to list the invoices the entry settles, with overdue days and interest. All methods share the
' connection cn and the cmd, dr, ds and da fields, closing and reopening cn before each query, so
' each step replaces the previous command and reader.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects the shared cmd to already hold the search query; fillBuildData replaces cmd, so a
    ''' caller must set it again before each search. Reader columns 0 to 7 go to grid cells 0 to 7
    ''' in order, count being the cell index and i the row index, which matches the row just added
    ''' because the grid is cleared first.
    ''' </summary>
    Public Sub findrecords()
        ' Closing first lets Open succeed whatever state an earlier method left the connection in.
        cn.Close()
        cn.Open()
        Dim count, i As Integer
        Dim rwtype As Boolean

        i = 0
        dr = cmd.ExecuteReader
        dgvsearch.Rows.Clear()
        Do While dr.Read
            count = 0
            dgvsearch.Rows.Add()

            ' A column counts as empty when it is DBNull or a single space; Convert.ToString turns
            ' DBNull into an empty string, so evaluating both sides of the non-short-circuit And
            ' does not throw. Empty values in columns 0 to 5 leave their cells unset.
            rwtype = (Convert.ToString(dr.GetValue(0)) <> " ") And (dr.IsDBNull(0) = False)
            If rwtype = True Then
                dgvsearch.Rows(i).Cells(count).Value = dr.GetInt64(0)
            End If
            count = count + 1
            rwtype = (Convert.ToString(dr.GetValue(1)) <> " ") And (dr.IsDBNull(1) = False)
            If rwtype = True Then
                dgvsearch.Rows(i).Cells(count).Value = dr.GetString(1)
            End If
            count = count + 1


            rwtype = (Convert.ToString(dr.GetValue(2)) <> " ") And (dr.IsDBNull(2) = False)
            If rwtype = True Then
                dgvsearch.Rows(i).Cells(count).Value = dr.GetInt64(2)
            End If
            count = count + 1

            rwtype = (Convert.ToString(dr.GetValue(3)) <> " ") And (dr.IsDBNull(3) = False)
            If rwtype = True Then
                ' The VB6 format reads mm after dd as the month, so the cell holds day/month/year
                ' text rather than a DateTime.
                dgvsearch.Rows(i).Cells(count).Value = VB6.Format(dr.GetDateTime(3), "dd/mm/yyyy")
            End If
            count = count + 1


            rwtype = (Convert.ToString(dr.GetValue(4)) <> " ") And (dr.IsDBNull(4) = False)
            If rwtype = True Then
                dgvsearch.Rows(i).Cells(count).Value = dr.GetString(4)
            End If
            count = count + 1

            rwtype = (Convert.ToString(dr.GetValue(5)) <> " ") And (dr.IsDBNull(5) = False)
            If rwtype = True Then
                dgvsearch.Rows(i).Cells(count).Value = dr.GetDouble(5)
            End If
            count = count + 1

            rwtype = (Convert.ToString(dr.GetValue(6)) <> " ") And (dr.IsDBNull(6) = False)
            If rwtype = True Then
                ' Columns 6 and 7 get an empty string instead of staying unset when the value is
                ' missing.
                dgvsearch.Rows(i).Cells(count).Value = dr.GetString(6)
            Else
                dgvsearch.Rows(i).Cells(count).Value = ""
            End If
            count = count + 1


            rwtype = (Convert.ToString(dr.GetValue(7)) <> " ") And (dr.IsDBNull(7) = False)
            If rwtype = True Then
                dgvsearch.Rows(i).Cells(count).Value = dr.GetInt64(7)
            Else
                dgvsearch.Rows(i).Cells(count).Value = ""
            End If


            i = i + 1
        Loop
        ' Closing the connection also ends the reader opened above.
        cn.Close()
        dgvsearch.Focus()
    End Sub



    Private Sub dgvsearch_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvsearch.DoubleClick
        Dim search As String

        If dgvsearch.CurrentRow Is Nothing Then Exit Sub
        ' The row index is held in a String and converted back to an integer when used as the Rows
        ' index.
        search = dgvsearch.CurrentRow.Index
        ' Cell 0 holds the entry number from reader column 0; it is kept in the form-level no
        ' field, and a row with an empty first cell loads nothing.
        no = dgvsearch.Rows(search).Cells(0).Value
        If no <> "" Then
            fillBuildData(no)
            cmbpaycashbank.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Fills the edit fields for entry no in a fixed order: reconciliation check, the TrnPayRec
    ''' row, the work order agreement number, the account and party names, then the bill-to-bill
    ''' state. TrnPayRec must return a row for no, since row 0 is read without a count check.
    ''' </summary>
    Public Sub fillBuildData(ByVal no As String)
        Dim code As String
        Dim partycd As String
        Dim move As String
        Dim rwtype As Boolean
        code = Convert.ToString(no)
        sql = "Select Status from TrnLedger where EntNo=@EntNo "
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", code)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader

        ' Any TrnLedger row with Status 1 marks the whole entry reconciled; with no rows stat
        ' stays 0 and the fields are enabled.
        Dim stat As String = "0"
        Do While dr.Read
            If dr(0).ToString = "1" Then
                stat = "1"
            End If
        Loop
        cn.Close()
        If stat = "1" Then
            MsgBox("Entry Reconciled !!! ", , MsgTitle)
            ' A reconciled entry keeps its account, date and amount locked; the other fields stay
            ' editable.
            cmbpaydetail.Enabled = False
            mktpaydate.Enabled = False
            txtpayamt.Enabled = False
        Else
            cmbpaydetail.Enabled = True
            mktpaydate.Enabled = True
            txtpayamt.Enabled = True
        End If
        cmd = New SqlCommand("SELECT Entno, ETyp, RecTyp, CdAcc, CdPty, TrnDt, VouNo, Amt, CheNo, Descr , Against, AgreementNo, WOEntNo FROM TrnPayRec where Entno=@EntNo", cn)
        cmd.Parameters.AddWithValue("@EntNo", code)
        ' Reset needs ds to exist already; the new DataSet replaces it right after, so only the
        ' TrnPayRec table is held.
        ds.Reset()
        cn.Open()
        da = New SqlDataAdapter(cmd)
        ds = New DataSet

        ' Fill uses the connection opened above and leaves it open until the next Close.
        da.Fill(ds, "TrnPayRec")
        lblmode.Text = "EDIT MODE"
        panelsearch.Visible = False
        lblbal1.Text = ""
        lblbal2.Text = ""
        If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
            lbltitle.Text = "P  A  Y  M  E  N  T"
        ElseIf TabControl1.SelectedTab.Text.Trim = "Receipt" Then
            lbltitle.Text = "R  E  C  E  I  P  T"
        End If

        ' Items are read by position in the SELECT list: 0 Entno, 2 RecTyp, 3 CdAcc, 4 CdPty, 5
        ' TrnDt, 6 VouNo, 7 Amt, 8 CheNo, 9 Descr.
        txtcode.Text = ds.Tables(0).Rows(0).Item(0).ToString

        ' oldcode keeps the loaded entry number apart from the text box.
        oldcode = ds.Tables(0).Rows(0).Item(0).ToString
        cmbpaycashbank.Text = ds.Tables(0).Rows(0).Item(2).ToString
        mktpaydate.Text = VB6.Format(ds.Tables(0).Rows(0).Item(5).ToString, "dd/mm/yyyy")
        txtpayvoucher.Text = ds.Tables(0).Rows(0).Item(6).ToString
        txtpayamt.Text = ds.Tables(0).Rows(0).Item(7).ToString
        ' A cheque number of Cash marks a cash entry, so the cheque box is cleared and disabled.
        If ds.Tables(0).Rows(0).Item(8).ToString.Trim = "Cash" Then
            txtpaycheque.Text = ""
            txtpaycheque.Enabled = False
        Else
            txtpaycheque.Enabled = True
            txtpaycheque.Text = ds.Tables(0).Rows(0).Item(8).ToString
        End If
        txtpayremarks.Text = ds.Tables(0).Rows(0).Item(9).ToString


        ' The list is rebuilt each time: PURCHASE, NONE and Agreement No on Payment/Contra, SALE,
        ' NONE and Agreement No on Receipt. Against SL selects the purchase or sale item, WO
        ' selects Agreement No, and any other value, empty included, selects NONE. On any other
        ' tab the list stays empty.
        cmbAgainst.Items.Clear()
        If ds.Tables(0).Rows(0).Item("Against").ToString = "SL" Then
            If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
                cmbAgainst.Items.Add("PURCHASE")
                cmbAgainst.Items.Add("NONE")
                cmbAgainst.Items.Add("Agreement No")
                cmbAgainst.SelectedItem = "PURCHASE"
            ElseIf TabControl1.SelectedTab.Text.Trim = "Receipt" Then
                cmbAgainst.Items.Add("SALE")
                cmbAgainst.Items.Add("NONE")
                cmbAgainst.Items.Add("Agreement No")
                cmbAgainst.SelectedItem = "SALE"
            End If
        ElseIf ds.Tables(0).Rows(0).Item("Against").ToString = "WO" Then
            If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
                cmbAgainst.Items.Add("PURCHASE")
                cmbAgainst.Items.Add("NONE")
                cmbAgainst.Items.Add("Agreement No")
            ElseIf TabControl1.SelectedTab.Text.Trim = "Receipt" Then
                cmbAgainst.Items.Add("SALE")
                cmbAgainst.Items.Add("NONE")
                cmbAgainst.Items.Add("Agreement No")
            End If
            cmbAgainst.SelectedItem = "Agreement No"
        Else

            If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
                cmbAgainst.Items.Add("PURCHASE")
                cmbAgainst.Items.Add("NONE")
                cmbAgainst.Items.Add("Agreement No")
            ElseIf TabControl1.SelectedTab.Text.Trim = "Receipt" Then
                cmbAgainst.Items.Add("SALE")
                cmbAgainst.Items.Add("NONE")
                cmbAgainst.Items.Add("Agreement No")
            End If

            cmbAgainst.SelectedItem = "NONE"
        End If
        cmd = New SqlCommand("Select AgreementNo from TrnWorkOrder Where Entno = @WoEntNo", cn)
        cmd.Parameters.AddWithValue("@WoEntNo", NullNum(ds.Tables(0).Rows(0).Item("WoEntNo")))

        cn.Close()
        cn.Open()
        gridtxtAgreeNo.TextBox1.Text = NullStr(cmd.ExecuteScalar)
        cn.Close()

        ' Column 3 (CdAcc) is resolved to a ledger name for cmbpaydetail and column 4 (CdPty) for
        ' the party box; a code with no ledger row leaves that control's earlier text in place.
        partycd = ds.Tables(0).Rows(0).Item(3).ToString
        cmd = New SqlCommand("select LedNme from mstLedger where cdled = @CdLed", cn)
        cmd.Parameters.AddWithValue("@CdLed", partycd)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cmbpaydetail.Text = dr.GetString(0)

        End If

        cn.Close()
        move = ds.Tables(0).Rows(0).Item(4).ToString
        cn.Close()
        cmd = New SqlCommand("select LedNme from mstLedger where cdled = @CdLed", cn)
        cmd.Parameters.AddWithValue("@CdLed", move)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            gridpaypartynm.TextBox1.Text = dr.GetString(0)
            gridpaypartynm.gridvis()
        End If
        cn.Close()

        ' The bill-to-bill lookup runs only when Against is Agreement No or NONE; for PURCHASE or
        ' SALE the panel visibility and billstatus keep their values from before this call. The
        ' party is matched by ledger name, not by code.
        If cmbAgainst.SelectedItem = "Agreement No" Or cmbAgainst.SelectedItem = "NONE" Then
            sql = "SELECT BilSta FROM MstLedger WHERE LedNmE = @LedNme "
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNme", gridpaypartynm.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read() Then
                ' A blank or null BilSta leaves the bill-to-bill panel as it was.
                If (Convert.ToString(dr.GetValue(0)) <> " ") And _
                IsDBNull(dr.GetValue(0)) = False Then

                    If dr.GetString(0) = "1" Then

                        lblpartyname.Text = gridpaypartynm.TextBox1.Text
                        panbilltobill.Visible = True
                        lblbilltobill.Visible = True
                        ' fillMSF1 closes and reopens cn, which ends this reader; nothing more is
                        ' read from it, and the Close below also closes the reader fillMSF1 leaves
                        ' open.
                        fillMSF1(code)
                    Else
                        panbilltobill.Visible = False
                        lblbilltobill.Visible = False
                    End If
                End If
            End If
            cn.Close()

            ' The same query runs again to set the form-level billstatus, which becomes empty for
            ' a blank or null BilSta and stays unchanged when the name matches no ledger.
            sql = "SELECT BilSta FROM MstLedger WHERE LedNmE = @LedNme "
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNme", gridpaypartynm.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader

            If dr.Read() Then
                rwtype = (Convert.ToString(dr.GetValue(0)) <> " ") And _
                IsDBNull(dr.GetValue(0)) = False
                If rwtype = True Then
                    billstatus = dr.GetString(0)
                Else
                    billstatus = ""
                End If
            End If
            cn.Close()
        End If

        ' Bill-to-bill parties get a fixed font for the remarks; others use the font named in
        ' RemkFont.
        If billstatus = "1" Then
            txtpayremarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)


        Else
            txtpayremarks.Font = New System.Drawing.Font(RemkFont, 12.0!, System.Drawing.FontStyle.Regular)

        End If

    End Sub

    ''' <summary>
    ''' Copies the picker's text into the payment date box whenever the picker gains focus.
    ''' </summary>
    Private Sub dtpikerdate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpikerdate.GotFocus
        mktpaydate.Text = dtpikerdate.Text
    End Sub

    ''' <summary>
    ''' Lists in MSF1 the invoices linked through TrnBilToBil to payment/receipt entry no, one row
    ''' per record, and appends each non-empty total, interest, discount and CusAmt to OldRecPay,
    ''' OldIntAmt, OldDisAmt and OldCusAmt. Those arrays must already exist, since UBound is taken
    ''' before each ReDim, and the payment date box must hold a date for the overdue count. The
    ''' connection and reader are left open for the caller to close.
    ''' </summary>
    Public Sub fillMSF1(ByVal no As String)
        Dim jvEntNo As String
        jvEntNo = Convert.ToString(no)
        Dim noOfdue, i As Integer
        Dim withInterest As Double
        Dim NoDay As Long
        Dim rwdate, pdate As Date
        Dim rwtype As Boolean

        ' The Payment/Contra tab reads purchase invoices and keeps only records whose IsEditDel is
        ' C in both tables; otherwise sale invoices are read with no such filter and an extra
        ' column 12, Ptyp.
        If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
            sql = "SELECT TrnPur.InvDt, TrnPur.InvNo, TrnPur.ta15, MstLedger.DueDay, MstLedger.DuePer, TrnBilToBil.TotAmt, TrnBilToBil.IntAmt, TrnBilToBil.DisAmt, " & _
            " TrnBilToBil.CusAmt, TrnBilToBil.BSta, TrnBilToBil.ISta, TrnPur.RecPayemt - TrnBilToBil.TotAmt AS RcvAmt FROM TrnPur INNER JOIN TrnBilToBil ON TrnBilToBil.PurSalEntNo = TrnPur.EntNo INNER JOIN MstLedger ON TrnBilToBil.CdParty = MstLedger.CdLed " & _
            " WHERE TrnBilToBil.PayRecEntNo = @PayRecEntNo AND TrnPur.IsEditDel = 'C' And TrnBilToBil.IsEditDel = 'C'"
        Else
            sql = " SELECT TrnSale.InvDT, TrnSale.InvNo, TrnSale.Ta15, MstLedger.DueDay, MstLedger.DuePer, TrnBilToBil.TotAmt, TrnBilToBil.IntAmt, TrnBilToBil.DisAmt, " & _
            " TrnBilToBil.CusAmt, TrnBilToBil.BSta, TrnBilToBil.ISta, TrnSale.RecPayemt - TrnBilToBil.TotAmt AS RcvAmt ,TrnSale.Ptyp FROM TrnBilToBil INNER JOIN TrnSale ON TrnBilToBil.PurSalEntNo = TrnSale.EntNo INNER JOIN MstLedger ON TrnBilToBil.CdParty = MstLedger.CdLed " & _
            " WHERE TrnBilToBil.PayRecEntNo = @PayRecEntNo"
        End If

        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@PayRecEntNo", jvEntNo.ToString())
        cn.Close()

        cn.Open()
        dr = cmd.ExecuteReader
        ' Setting Rows to 1 drops all data rows and setting it to 2 adds one blank row for the
        ' first record; each record fills the current row and adds another, so the grid always
        ' ends with one blank row, also when no records match.
        MSF1.Rows = 1
        MSF1.Rows = 2
        ' i counts records from 1 and is the index into the Old arrays.
        i = 1
        Do While dr.Read

            MSF1.set_TextMatrix(MSF1.Row, 0, MSF1.Row)
            ' noOfdue is declared outside the loop, so a null DueDay keeps the previous record's
            ' due days, or 0 for the first.
            rwtype = (Convert.ToString(dr.GetValue(3)) <> " ") And (IsDBNull(dr.GetValue(3)) = False)
            If rwtype = True Then
                noOfdue = dr.GetInt32(3)
            End If
            rwtype = (Convert.ToString(dr.GetValue(0)) <> " ") And (IsDBNull(dr.GetValue(0)) = False)
            If rwtype = True Then
                MSF1.set_TextMatrix(MSF1.Row, 1, VB6.Format(dr.GetDateTime(0).Date, "dd/MM/yy"))

            End If
            rwtype = (Convert.ToString(dr.GetValue(1)) <> " ") And (IsDBNull(dr.GetValue(1)) = False)
            If rwtype = True Then
                If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
                    MSF1.set_TextMatrix(MSF1.Row, 2, dr.GetString(1))
                Else
                    ' Receipt rows show Ptyp and the invoice number joined by a hyphen, so Ptyp
                    ' must be non-null for GetString.
                    MSF1.set_TextMatrix(MSF1.Row, 2, dr.GetString(12) & "-" & dr.GetString(1))
                End If

            End If
            rwtype = (Convert.ToString(dr.GetValue(2)) <> " ") And (IsDBNull(dr.GetValue(2)) = False)
            If rwtype = True Then
                MSF1.set_TextMatrix(MSF1.Row, 3, VB6.Format(dr.GetDouble(2), "0.00"))

            End If
            rwtype = (Convert.ToString(dr.GetValue(4)) <> " ") And (IsDBNull(dr.GetValue(4)) = False)
            If rwtype = True Then
                MSF1.set_TextMatrix(MSF1.Row, 5, VB6.Format(dr.GetDouble(4), "0.00"))

            End If
            rwtype = (Convert.ToString(dr.GetValue(5)) <> " ") And (IsDBNull(dr.GetValue(5)) = False)
            If rwtype = True Then
                MSF1.set_TextMatrix(MSF1.Row, 9, VB6.Format(dr.GetDouble(5), "0.00"))
                ' Each stored value grows the array by one slot and is written at position i, as
                ' formatted text rather than a number.
                ReDim Preserve OldRecPay(UBound(OldRecPay) + 1)
                OldRecPay(i) = VB6.Format(dr.GetDouble(5), "0.00")
            End If

            rwtype = (Convert.ToString(dr.GetValue(6)) <> " ") And (IsDBNull(dr.GetValue(6)) = False)
            If rwtype = True Then
                MSF1.set_TextMatrix(MSF1.Row, 10, VB6.Format(dr.GetDouble(6), "0.00"))
                ReDim Preserve OldIntAmt(UBound(OldIntAmt) + 1)
                OldIntAmt(i) = VB6.Format(dr.GetDouble(6), "0.00")
            End If

            rwtype = (Convert.ToString(dr.GetValue(7)) <> " ") And (IsDBNull(dr.GetValue(7)) = False)
            If rwtype = True Then
                MSF1.set_TextMatrix(MSF1.Row, 11, VB6.Format(dr.GetDouble(7), "0.00"))
                ReDim Preserve OldDisAmt(UBound(OldDisAmt) + 1)
                OldDisAmt(i) = VB6.Format(dr.GetDouble(7), "0.00")
            End If


            rwtype = (Convert.ToString(dr.GetValue(8)) <> " ") And (IsDBNull(dr.GetValue(8)) = False)
            If rwtype = True Then
                MSF1.set_TextMatrix(MSF1.Row, 12, VB6.Format(dr.GetDouble(8), "0.00"))
                ReDim Preserve OldCusAmt(UBound(OldCusAmt) + 1)
                OldCusAmt(i) = VB6.Format(dr.GetDouble(8), "0.00")
            End If

            rwtype = (Convert.ToString(dr.GetValue(9)) <> " ") And (IsDBNull(dr.GetValue(9)) = False)
            If rwtype = True Then
                MSF1.set_TextMatrix(MSF1.Row, 13, dr.GetString(9))
            End If

            rwtype = (Convert.ToString(dr.GetValue(10)) <> " ") And (IsDBNull(dr.GetValue(10)) = False)
            If rwtype = True Then
                MSF1.set_TextMatrix(MSF1.Row, 14, dr.GetString(10))
            End If

            rwtype = (Convert.ToString(dr.GetValue(11)) <> " ") And (IsDBNull(dr.GetValue(11)) = False)
            If rwtype = True Then
                ' Cell 6 is RecPayemt minus this entry's TotAmt, the amount received on the
                ' invoice apart from this entry.
                MSF1.set_TextMatrix(MSF1.Row, 6, VB6.Format(dr.GetDouble(11), "0.00"))

            End If

            ' Cell 7 is the invoice total less that amount; ta15 1000.00 and RcvAmt 400.00 give
            ' 600.00. Val reads an empty cell as 0.
            MSF1.set_TextMatrix(MSF1.Row, 7, VB6.Format(Val(MSF1.get_TextMatrix(MSF1.Row, 3)) - Val(MSF1.get_TextMatrix(MSF1.Row, 6)), "0.00"))

            ' CDate parses the date text with the current culture settings, and the invoice date
            ' in column 0 must be non-null for GetDateTime.
            rwdate = CDate(mktpaydate.Text)
            pdate = dr.GetDateTime(0)
            pdate = pdate.Date
            ' Cell 4 is the days overdue: days from invoice date to payment date minus DueDay,
            ' negative when paid early; an invoice 89 days old with DueDay 30 gives 59.
            NoDay = DateDiff(DateInterval.Day, pdate, rwdate)
            NoDay = NoDay - noOfdue
            MSF1.set_TextMatrix(MSF1.Row, 4, NoDay.ToString)
            ' Simple interest at DuePer percent a year over 365 days: 600 × 59 × 18 / 36500 =
            ' 17.4575, shown as 17.46.
            withInterest = Val(MSF1.get_TextMatrix(MSF1.Row, 7)) * Val(MSF1.get_TextMatrix(MSF1.Row, 4)) * Val(MSF1.get_TextMatrix(MSF1.Row, 5)) / 36500
            MSF1.set_TextMatrix(MSF1.Row, 8, VB6.Format(withInterest, "0.00"))
            ' Cell 15 is the balance left after this entry's TotAmt; 600.00 less 250.00 gives
            ' 350.00.
            MSF1.set_TextMatrix(MSF1.Row, 15, VB6.Format(Val(MSF1.get_TextMatrix(MSF1.Row, 7)) - Val(MSF1.get_TextMatrix(MSF1.Row, 9)), "0.00"))

            MSF1.Rows = MSF1.Rows + 1
            MSF1.Row = MSF1.Row + 1

            i = i + 1
        Loop

    End Sub
End Class
End Namespace
