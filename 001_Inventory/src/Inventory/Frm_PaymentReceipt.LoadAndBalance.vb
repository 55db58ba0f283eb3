' Loads the payment and receipt entry form and shows ledger balances for the chosen cash or bank
' book and the chosen party. On load the form sets up its combo boxes and lookup grids, reads a
' remarks-font setting and a save-and-print flag, proposes the next voucher number and applies the
' user's rights. Choosing Cash or Bank refills the book list from ledgers in the CASH BOOK or BANK
' BOOK group. Pressing Enter on a book then shows that book's balance through Cal_Bal. Every query
' method works through the shared connection cn, command cmd and reader dr, and closes cn before
' opening it again.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    Dim ds As New DataSet
    Dim final As Double = 0
    Dim EntType As String = ""
    Dim OldRecPay(0), OldIntAmt(0), OldDisAmt(0), OldCusAmt(0) As String
    ''' <summary>
    ''' INI file that PaymentReceipt_Load reads the save-and-print default from.
    ''' </summary>
    Dim sPath As String = "C:\Windows\X.ini"
    Dim dset, dsetV, dsetVatDet, dsCname As New DataSet
    Dim adp As New SqlClient.SqlDataAdapter
    Dim Pline As Integer = 0
    Dim Aga As String = ""
    Dim WOEntNo As Integer = 0
    Dim PassStatus As String = "0"

    ''' <summary>
    ''' Sets up the form in a fixed order: condb comes first because every later step queries the
    ''' database through cn.
    ''' </summary>
    Private Sub PaymentReceipt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        condb()
        CenterForm(Me)
        code()
        ServerDate()
        lbltitle.Text = "P  A  Y  M  E  N  T"
        ' Setting the selection here can raise cmbpaycashbank_SelectedIndexChanged, which fills
        ' cmbpaydetail with the matching book ledgers before the count check below.
        If UCase(Soft_Type) = "ACC" Then
            cmbpaycashbank.SelectedIndex = 1
        Else
            cmbpaycashbank.SelectedItem = "Cash"
        End If

        ' cmbpaydetail has items only if the handler found ledgers in the chosen group; setting
        ' index 0 on an empty list would throw.
        If cmbpaydetail.Items.Count > 0 Then
            cmbpaydetail.SelectedIndex = 0
        End If


        gridpaypartynm.fieldnm = "Lednme"
        gridpaypartynm.TabNm = "mstledger"
        gridpaypartynm.DbQuery = "SELECT DISTINCT Lednme from mstledger where approve='1' "
        gridpaypartynm.CheckValue = True

        ' The party text is read once, now, so this query keeps whatever the party box holds at
        ' load. Single quotes are doubled so a name such as A'B becomes A''B and stays one SQL
        ' literal.
        gridtxtAgreeNo.DbQuery = "Select AgreementNo,AgreementDt From TrnWorkOrder,MstLedger Where TrnWorkOrder.CdLed=MstLedger.CdLed and IsEditDel='C' and LedNme= '" & gridpaypartynm.TextBox1.Text.Replace("'", "''") & "'"
        gridtxtAgreeNo.TabNm = "TrnWorkOrder"
        gridtxtAgreeNo.CheckValue = True
        gridtxtAgreeNo.fieldnm = "AgreementNo"
        gridtxtAgreeNo.Visible = False
        lblAgreeNo.Visible = False


        txtpayvoucher.ReadOnly = True
        cmbpaycashbank.Focus()
        lblmode.Text = "INSERT MODE"
        panelsearch.Visible = False
        gridsearchpartynm.TextBox1.Enabled = False
        rdbtnparty.Checked = True
        rbdtnasc.Checked = True
        dtpickerfrom.Enabled = False
        dtpickerto.Enabled = False

        ' Sets the displayed text again after the rest of setup: Bank when Soft_Type is ACC, Cash
        ' otherwise.
        If UCase(Soft_Type) = "ACC" Then
            cmbpaycashbank.GetItemText("Bank")
            cmbpaycashbank.Text = "Bank"
        Else
            cmbpaycashbank.GetItemText("Cash")
            cmbpaycashbank.Text = "Cash"
        End If

        ' Reads the Remk_Font property; if no row is returned, RemkFont keeps the value it already
        ' had.
        sql = "select ProValT from MstProperty where ProNm='Remk_Font'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()

        cn.Open()
        dr = cmd.ExecuteReader()

        If dr.Read Then
            ' A single space or NULL counts as no font. Convert.ToString turns DBNull into an
            ' empty string, so the first test passes for NULL and the IsDBNull test catches it.
            If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                RemkFont = dr.GetString(0)
            Else
                RemkFont = ""
            End If
        End If
        cn.Close()


        ' With no configured font, the remarks box falls back to a default 12-point regular font.
        If RemkFont = "" Then
            txtpayremarks.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
        Else
            txtpayremarks.Font = New Font(RemkFont, 12, FontStyle.Regular)
        End If
        panbilltobill.Visible = False
        lblbilltobill.Visible = False
        txtsearchvoucher.Enabled = False
        txtsearchamt.Enabled = False
        txtsearchcheque.Enabled = False
        cmbsearchcc.Enabled = False
        cmbsearchcc.SelectedIndex = 0

        gridsearchpartynm.fieldnm = "Lednme"
        gridsearchpartynm.TabNm = "mstledger"
        gridsearchpartynm.DbQuery = "SELECT dbo.MstLedger.LedNme FROM dbo.TrnPayRec INNER JOIN  dbo.MstLedger ON dbo.TrnPayRec.CdPty = dbo.MstLedger.CdLed"

        ' Proposes the next voucher number for the currently selected tab.
        increvoucher()
        gridsearchpartynm.Width = gridsearchpartynm.TextBox1.Width
        gridsearchpartynm.Height = gridsearchpartynm.TextBox1.Height
        gridpaypartynm.Width = gridpaypartynm.TextBox1.Width
        gridpaypartynm.Height = gridpaypartynm.TextBox1.Height


        PLEVISIBLE()

        txtpayremarks.MaxLength = 250
        cmbAgainst.SelectedIndex = 0

        ' Users who are not admins cannot change the date or the voucher number, and they do not
        ' see the entry-number grid.
        If ADminlog = False Then
            mktpaydate.ReadOnly = True
            dtpikerdate.Enabled = False
            gridtxtentno.Visible = False
            txtpayvoucher.Enabled = False
        Else
            mktpaydate.ReadOnly = False
            dtpikerdate.Enabled = True
            gridtxtentno.Visible = True
            txtpayvoucher.Enabled = True
        End If

        ' Reads key PayRec_chk in section PayRecchk, defaulting to "False". VB converts the string
        ' to Boolean for the comparison, so "True" ticks save-and-print.
        sValue = INIRead(sPath, "PayRecchk", "PayRec_chk", "False")

        If sValue = True Then
            chksaveprint.Checked = True
        Else
            chksaveprint.Checked = False
        End If
        UserRights()
        rbdtndt.Checked = True
        ''bill_to_bill'
        MSF1.ColWidth(5) = 0
        ' A zero width hides a column without removing it, so the column indexes stay fixed.
        MSF1.ColWidth(8) = 0
        MSF1.ColWidth(10) = 0
        MSF1.ColWidth(11) = 0
        MSF1.ColWidth(12) = 0
        MSF1.ColWidth(13) = 0
        MSF1.ColWidth(14) = 0
        ' Removes only this workstation's leftover 'pay' rows for the current database from the
        ' tempdb check table. Rows of other hosts or databases stay.
        cn1.Execute("delete from tempdb.dbo.ins_Entno_Dup_Cheking where db='" & DbName & "' and typ='pay' and host=host_name()")
    End Sub
    ''' <summary>
    ''' Loads the rights for the payment/receipt menu entry; the entry is picked by Soft_Type. It
    ''' then shows the granted rights as letters in the fixed order A, E, D, F, V, P, so Add plus
    ''' Print shows "AP".
    ''' </summary>
    Public Sub UserRights()
        Get_Right(UserCode, IIf(Soft_Type = "ACC", MDIParent1.PaymentReceipToolStripMenuItem.Tag, MDIParent1.PaymentReceiptToolStripMenuItem.Tag), branch, 1, URights)
        Dim ss As String = ""

        If URights.Add = 1 Then ss = ss + "A"
        If URights.Edit = 1 Then ss = ss + "E"
        If URights.Del = 1 Then ss = ss + "D"
        If URights.Fshow = 1 Then ss = ss + "F"
        If URights.VEIW = 1 Then ss = ss + "V"
        If URights.Printing = 1 Then ss = ss + "P"
        LblRight.Text = ss

        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Save stays available when the user has either the add right or the edit right, and is
        ' disabled only when both are missing.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If


    End Sub
    ''' <summary>
    ''' Hides the odd-numbered columns 1, 3, 5, 7 and 9 of MSF by giving them zero width.
    ''' </summary>
    Public Sub PLEVISIBLE()
        MSF.ColWidth(1) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(5) = 0
        MSF.ColWidth(7) = 0
        MSF.ColWidth(9) = 0


    End Sub
    Public Sub New()
        InitializeComponent()
        ' frmset runs after InitializeComponent because the controls must already exist.
        frmset(Me)
    End Sub
    ''' <summary>
    ''' The next number is the highest VouNo of the tab's entry type ('pay' or 'Rec') dated within
    ''' the company period Per1 to Per2, plus one. For example, a maximum of 41 gives 42.
    ''' </summary>
    Public Sub increvoucher()

        cn.Close()
        Dim i As Integer
        If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
            cmd = New SqlCommand("SELECT MAX(TrnPayRec.VouNo) FROM TrnPayRec CROSS JOIN MstCmp WHERE (TrnPayRec.ETyp = 'pay') AND (TrnPayRec.TrnDt BETWEEN MstCmp.Per1 AND MstCmp.Per2)", cn)
        ElseIf TabControl1.SelectedTab.Text.Trim = "Receipt" Then

            ' On the Receipt tab the Against list is rebuilt each time, so its three options never
            ' repeat.
            cmbAgainst.Items.Clear()
            cmbAgainst.Items.Add("SALE")
            cmbAgainst.Items.Add("AgreementNo")
            cmbAgainst.Items.Add("NONE")


            cmd = New SqlCommand("SELECT MAX(TrnPayRec.VouNo) FROM TrnPayRec CROSS JOIN MstCmp WHERE (TrnPayRec.ETyp = 'Rec') AND (TrnPayRec.TrnDt BETWEEN MstCmp.Per1 AND MstCmp.Per2)", cn)
        End If
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()

        If dr.Read Then
            ' MAX returns NULL when the period has no vouchers of this type, so the numbering
            ' starts at 1.
            If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                i = dr.GetInt64(0)
                i = i + 1
                txtpayvoucher.Text = i
            Else
                i = "1"
                txtpayvoucher.Text = i
            End If
        End If
        cn.Close()
    End Sub
    ''' <summary>
    ''' Cash lists CASH BOOK ledgers, disables the cheque field and locks the date for users who are
    ''' not admins. Any other choice lists BANK BOOK ledgers and enables both the cheque field and
    ''' the date.
    ''' </summary>
    Private Sub cmbpaycashbank_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbpaycashbank.SelectedIndexChanged
        If cmbpaycashbank.Text = "Cash" Then
            cn.Close()

            cmd = New SqlCommand("SELECT MstLedger.LedNme FROM MstLedger INNER JOIN MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp where  MstGrp.GrpNme  = 'CASH BOOK' ", cn)
            cn.Open()
            dr = cmd.ExecuteReader()
            cmbpaydetail.Items.Clear()
            While dr.Read
                cmbpaydetail.Items.Add(dr.GetString(0))
            End While
            ' The warning fires when the chosen group has no ledgers; the book list is then left
            ' empty.
            If cmbpaydetail.Items.Count = 0 Then
                MsgBox("Please Enter Atleast One Bank and Cash Book")
            End If
            If cmbpaydetail.Items.Count > 0 Then
                cmbpaydetail.SelectedIndex = 0
            End If
            txtpaycheque.Enabled = False
            If ADminlog = False Then mktpaydate.ReadOnly = True
            cn.Close()


        Else
            cn.Close()
            cmd = New SqlCommand("SELECT MstLedger.LedNme FROM MstLedger INNER JOIN MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp where  MstGrp.GrpNme  = 'BANK BOOK' ", cn)


            cn.Open()
            dr = cmd.ExecuteReader()
            cmbpaydetail.Items.Clear()
            While dr.Read
                cmbpaydetail.Items.Add(dr.GetString(0))
            End While
            If cmbpaydetail.Items.Count = 0 Then
                MsgBox("Please Enter Atleast One Bank and Cash Book")
            End If
            If cmbpaydetail.Items.Count > 0 Then
                cmbpaydetail.SelectedIndex = 0
            End If

            txtpaycheque.Enabled = True
            mktpaydate.ReadOnly = False

            cn.Close()
        End If
    End Sub
    Private Sub cmbpaycashbank_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbpaycashbank.KeyPress
        If Asc(e.KeyChar) = 13 Then
            cmbpaydetail.Focus()
            ' Index 0 is set only when at least one book is listed, since it throws on an empty list.
            If cmbpaydetail.Items.Count > 0 Then cmbpaydetail.SelectedIndex = 0

        End If
    End Sub

    ''' <summary>
    ''' Enter on the book list needs a selection before it shows the balance and moves on to the
    ''' party grid.
    ''' </summary>
    Private Sub cmbpaydetail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbpaydetail.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' With nothing selected, SelectedItem is Nothing, and VB's = treats Nothing as equal
            ' to "", so this catches an empty choice.
            If cmbpaydetail.SelectedItem = "" Then
                MsgBox("Select Book Name ", , MsgTitle)
                cmbpaydetail.Focus()
                Exit Sub
            End If
            lblbal1.Visible = True
            Cal_Bal()
            gridpaypartynm.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows the running balance of the selected book in lblbal1. It finds the ledger code by name,
    ''' using 0 when none matches. It then sums DrAmt minus CrAmt in TrnLedger from the start of the
    ''' accounting period.
    ''' </summary>
    Public Sub Cal_Bal()

        Dim bal As Double
        Dim txtldcd As Integer
        Dim Fromdt, TDt As String
        ' Written as yyyy/mm/dd so that CONVERT style 102 in the query reads it as year, month,
        ' day.
        Fromdt = VB6.Format(AccPeriodFromDt, "yyyy/mm/dd")

        cn.Close()
        cmd = New SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
        cmd.Parameters.AddWithValue("@lednme", cmbpaydetail.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            txtldcd = dr.GetInt64(0)
        Else
            txtldcd = 0
        End If
        sql = ""
        sql = "  SELECT     SUM(DrAmt) - SUM(CrAmt) AS OPBAL"
        sql &= " FROM TrnLedger "
        ' Leaves out the Bor, Bop, Bdr and Bcr entry types and rows whose Data is GRN.
        sql &= " WHERE     (Etyp NOT IN ('Bor', 'Bop', 'Bdr', 'Bcr')) AND (Data <> 'GRN')  AND (LedDt >= CONVERT(DATETIME, '" & Fromdt & "', 102))"
        sql &= " AND TRNLEDGER.CDACC='" & txtldcd.ToString & "'  "
        sql &= " GROUP BY CdAcc"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' With no ledger rows, bal stays 0 and the label shows "0 Dr.".
        If dr.Read Then
            bal = dr.GetDouble(0)
        End If
        ' A negative sum is a credit balance. For example, debits of 5000 and credits of 7000 give
        ' -2000, shown as "2000 Cr.".
        If bal < 0 Then
            lblbal1.Text = Math.Abs(bal).ToString & " Cr."
        Else
            lblbal1.Text = Math.Abs(bal).ToString & " Dr."
        End If
    End Sub
    ''' <summary>
    ''' Works out the selected book's closing balance from the running totals stored on its
    ''' MstLedger row, not from TrnLedger, and shows it in lblbal1.
    ''' </summary>
    Public Sub showbal1()
        Dim closingcdr As String
        Dim closingamt, salebal, purbal, recbal, advbal, closing, salertbal, purrtbal As Double
        Dim Crdr As String
        Dim TDt As String
        Dim opeamt As Double = 0
        Dim drbal As Double = 0
        Dim crbal As Double = 0
        closingamt = 0
        advbal = 0
        salertbal = 0
        purrtbal = 0
        salebal = 0
        salertbal = 0
        recbal = 0
        purbal = 0
        purrtbal = 0
        Crdr = " "
        Dim totaldr As Double = 0
        Dim totalcr As Double = 0
        closing = 0

        cn.Close()
        cmd = New SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
        cmd.Parameters.AddWithValue("@lednme", cmbpaydetail.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ledcd = dr.GetInt64(0)
        Else
            ledcd = ""
        End If

        cn.Close()
        cmd = New SqlCommand("select opebal,Purbal,Purretbal,Salebal,Saleretbal,Receiptbal,Paymentbal,CrDr from mstledger where cdled = '" & ledcd & "'", cn)
        cn.Open()
        dr = cmd.ExecuteReader

        If dr.Read Then
            ' Each column counts as zero when it is NULL or a single space. advbal holds the
            ' Paymentbal column.
            If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                opeamt = dr.GetDouble(0)
            Else
                opeamt = 0
            End If
            If Not (Convert.ToString(dr.GetValue(1)) = " ") And Not IsDBNull(dr.GetValue(1)) Then
                purbal = dr.GetDouble(1)
            Else
                purbal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(2)) = " ") And Not IsDBNull(dr.GetValue(2)) Then
                purrtbal = dr.GetDouble(2)
            Else
                purrtbal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(3)) = " ") And Not IsDBNull(dr.GetValue(3)) Then
                salebal = dr.GetDouble(3)
            Else
                salebal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(4)) = " ") And Not IsDBNull(dr.GetValue(4)) Then
                salertbal = dr.GetDouble(4)
            Else
                salertbal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(5)) = " ") And Not IsDBNull(dr.GetValue(5)) Then
                recbal = dr.GetDouble(5)
            Else
                recbal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(6)) = " ") And Not IsDBNull(dr.GetValue(6)) Then
                advbal = dr.GetDouble(6)
            Else
                advbal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(7)) = " ") And Not IsDBNull(dr.GetValue(7)) Then
                Crdr = dr.GetString(7)
            Else
                Crdr = ""
            End If

        End If

        cn.Close()
        ' Format to "0.00" rounds to two decimals, and the result is converted back to Double.
        totaldr = Format(purbal + salertbal + advbal, "0.00")
        totalcr = Format(salebal + purrtbal + recbal, "0.00")

        ' An opening balance marked D is subtracted, and any other opening balance is added. A
        ' positive result shows as Cr. For example, opening 100 D, sales 500 and purchases 200
        ' give 500 - 100 - 200 = 200, shown as "200 Cr.".
        If Crdr = "D" Then
            closingamt = Format(totalcr - opeamt - totaldr, "0.00")
        Else
            closingamt = Format(totalcr + opeamt - totaldr, "0.00")
        End If

        If closingamt > 0 Then
            lblbal1.Text = Math.Abs(closingamt).ToString & " Cr."
        Else
            lblbal1.Text = Math.Abs(closingamt).ToString & " Dr."
        End If

    End Sub
    ''' <summary>
    ''' Same calculation as showbal1, but for the party in the party grid, with the result shown in
    ''' lblbal2 and the sign convention reversed.
    ''' </summary>
    Public Sub showbal()
        Dim closingcdr As String
        Dim closingamt, salebal, purbal, recbal, advbal, closing, salertbal, purrtbal As Double
        Dim Crdr As String
        Dim TDt As String
        Dim opeamt As Double = 0
        Dim drbal As Double = 0
        Dim crbal As Double = 0
        closingamt = 0
        advbal = 0
        salertbal = 0
        purrtbal = 0
        salebal = 0
        salertbal = 0
        recbal = 0
        purbal = 0
        purrtbal = 0
        Crdr = " "
        Dim totaldr As Double = 0
        Dim totalcr As Double = 0
        closing = 0

        cn.Close()
        cmd = New SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
        cmd.Parameters.AddWithValue("@lednme", gridpaypartynm.TextBox1.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ledcd = dr.GetInt64(0)
        Else
            ledcd = ""
        End If

        cn.Close()
        cmd = New SqlCommand("select opebal,Purbal,Purretbal,Salebal,Saleretbal,Receiptbal,Paymentbal,CrDr from mstledger where cdled = '" & ledcd & "'", cn)
        cn.Open()
        dr = cmd.ExecuteReader

        If dr.Read Then
            If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                opeamt = dr.GetDouble(0)
            Else
                opeamt = 0
            End If
            If Not (Convert.ToString(dr.GetValue(1)) = " ") And Not IsDBNull(dr.GetValue(1)) Then
                purbal = dr.GetDouble(1)
            Else
                purbal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(2)) = " ") And Not IsDBNull(dr.GetValue(2)) Then
                purrtbal = dr.GetDouble(2)
            Else
                purrtbal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(3)) = " ") And Not IsDBNull(dr.GetValue(3)) Then
                salebal = dr.GetDouble(3)
            Else
                salebal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(4)) = " ") And Not IsDBNull(dr.GetValue(4)) Then
                salertbal = dr.GetDouble(4)
            Else
                salertbal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(5)) = " ") And Not IsDBNull(dr.GetValue(5)) Then
                recbal = dr.GetDouble(5)
            Else
                recbal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(6)) = " ") And Not IsDBNull(dr.GetValue(6)) Then
                advbal = dr.GetDouble(6)
            Else
                advbal = 0
            End If

            If Not (Convert.ToString(dr.GetValue(7)) = " ") And Not IsDBNull(dr.GetValue(7)) Then
                Crdr = dr.GetString(7)
            Else
                Crdr = ""
            End If

        End If

        cn.Close()
        totaldr = Format(purbal + salertbal + advbal, "0.00")
        totalcr = Format(salebal + purrtbal + recbal, "0.00")

        ' Here an opening balance marked C is subtracted, and a negative result shows as Cr. For
        ' example, opening 100 C and sales 500 give 500 - 100 = 400, shown as "400 Dr.".
        If Crdr = "C" Then
            closingamt = Format(totalcr - opeamt - totaldr, "0.00")
        Else
            closingamt = Format(totalcr + opeamt - totaldr, "0.00")
        End If

        If closingamt < 0 Then
            lblbal2.Text = Math.Abs(closingamt).ToString & " Cr."
        Else
            lblbal2.Text = Math.Abs(closingamt).ToString & " Dr."
        End If

    End Sub


End Class
End Namespace
