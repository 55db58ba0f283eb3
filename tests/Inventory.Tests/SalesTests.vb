' Drives sale entry, payment and receipt, journal vouchers, bank reconciliation, work orders
' (tenders), SMS and the sale report as a user does, each inside Ui.Run between LogIn and LogOff.
' The starting rows are written with host.Exec, and the saved results are checked with host.Scalar
' queries after the run. SaleMasters and WithCashBook seed shared masters and guard each insert
' with "if not exists", so several tests can call them. SavedVoucher and OpenedWorkOrder hand back
' a screen already holding a saved record, ready for editing or printing. Strings from Answering
' and Messages are gathered in order and compared whole, so an extra or missing message fails a
' test.
Imports Inventory

''' <summary>Sale entry, payment/receipt and journal voucher, driven as a user does from the main menu.</summary>
<Collection("Inventory")>
Public Class SalesTests
    ''' <summary>
    ''' Fixture of the "Inventory" collection, injected through the constructor; the tests of that
    ''' collection share it and do not run in parallel with one another.
    ''' </summary>
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
    End Sub

    ''' <summary>The Sale commodity's tax set (VAT 5% of the assessable value in slot 1), a sale head, a party and two items.</summary>
    Sub SaleMasters()
        ' The guard tests only the first code of each pair (9501 here, 9601 below), so both rows
        ' are inserted together on the first call and skipped together afterwards.
        host.Exec("if not exists (select * from MstLedger where CdLed=9501) insert into MstLedger (LedNmE, CdLed, Approve, AccTy, TableName, Deactive) values ('SALE ACCOUNT', 9501, '1', 'SB', 'Ledger', 'N'), ('CUSTOMER ONE', 9502, '1', 'SD', 'Ledger', 'N')")
        ' CurrStock gives the widget 50 and the gadget 20 in stock before any sale.
        host.Exec("if not exists (select * from MstItm where CdItem=9601) insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, Approve, ChkActInact, CurrStock, Data) values (9601, 'W1', 'SALE WIDGET', 'NOS', '1', 0, 50, 'RM'), (9602, 'G1', 'SALE GADGET', 'NOS', '1', 0, 20, 'RM')")
        ' Tax set 901 is in force for the Sale commodity from 2000-01-01; the tax-grid test adds
        ' an older set -901 that governs bills before that date.
        host.Exec("if not exists (select * from MstComTax where EntNo=901) insert into MstComTax (EntNo, MstID, EffDt, comname) values (901, 10002, '2000-01-01', 'Sale')")
        ' The VAT line adds ('+') the formula Ass*5/100, 5% of the assessable value: for the bill
        ' of 35 in the first sale test that is 1.75.
        host.Exec("if not exists (select * from MstTaxFeild where EntNo=901) insert into MstTaxFeild (EntNo, taxname, addless, Per, TString, SOrder, Display, DOrder, ReVCal) values (901, 'VAT', '+', 5, 'Ass*5/100', 1, 1, 1, 0)")
        ' Names slot 1 of the tax columns as VAT.
        host.Exec("if not exists (select * from MstTaxFeildM where EntNo=1) insert into MstTaxFeildM (EntNo, TaxName1, Taxper1) values (1, 'VAT', 'VAT')")
    End Sub

    ''' <summary>Opens a bill listed in the search as a double click on its row does.</summary>
    Sub OpenFromSearch(f As Frm_SaleEntry, bill As String)
        ' Cell 4 of a search row holds the bill number; First throws if no row lists the bill,
        ' which fails the calling test.
        Dim row = f.DGV.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(4).Value) = bill)
        ' The selection is cleared so that only the matching row is selected when the double click
        ' is raised.
        f.DGV.ClearSelection()
        row.Selected = True
        ' Raise fires the grid's protected OnMouseDoubleClick with a two-click left-button event,
        ' standing in for the user's double click.
        Raise(f.DGV, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
    End Sub

    <Fact>
    Public Sub Sale_entry_saves_a_bill_with_its_lines_posts_the_ledger_opens_prints_it_again_and_lists_it_outstanding()
        SaleMasters()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_SaleEntry)(main, main.SaleEntryToolStripMenuItem)
                   f.GridtxtSalHead.TextBox1.Text = "SALE ACCOUNT"
                   f.gridtxtDepartment.TextBox1.Text = "GENERAL"
                   f.GridtxtPartyNm.TextBox1.Text = "CUSTOMER ONE"
                   ' Enter on the first line's item cell opens the item editor; its list refuses a name that is no item.
                   f.MSF.Col = 4
                   KeyPress(f.MSF.Controls(0), ChrW(13))
                   f.AtxtSet.TextBox1.Text = "NO SUCH ITEM"
                   ' The wrong name must produce exactly this one message, and the editor stays
                   ' open for the real items.
                   Assert.Equal({"'NO SUCH ITEM' is not in the list."}, Messages(Sub() KeyPress(f.AtxtSet.TextBox1, ChrW(13))))
                   ' Each line is item name, quantity and rate: 2 widgets at 10 and 3 gadgets at
                   ' 5.
                   For Each line In {({"SALE WIDGET", "2", "10"}), ({"SALE GADGET", "3", "5"})}
                       f.AtxtSet.TextBox1.Text = line(0)
                       KeyPress(f.AtxtSet.TextBox1, ChrW(13))   ' item, then the unit combo
                       KeyPress(f.cmbunit, ChrW(13))
                       f.TxtSet.Text = line(1)                  ' quantity
                       KeyPress(f.TxtSet, ChrW(13))
                       f.TxtSet.Text = line(2)                  ' rate
                       KeyPress(f.TxtSet, ChrW(13))
                       KeyPress(f.TxtSet, ChrW(13))             ' amount, on to the next line
                   Next
                   ' 2 x 10 + 3 x 5 = 35, VAT 5% = 1.75, rounded to 37.
                   Assert.Equal("37", f.txtnetamt.Text)
                   ' The bill number proposed on the screen is kept for the search below and for
                   ' the bill-to-bill report row.
                   Dim bill As String = f.txtbillno.Text
                   ' Messages must return exactly the insert message; any other prompt during save
                   ' fails the test.
                   Assert.Equal({"Record Is Successfully Inserted !!"}, Messages(Sub() f.btnsave.PerformClick()))
                   ' Search lists the bills; a double click on one opens it again.
                   f.btnsearch.PerformClick()
                   ' Reopens the saved bill from the search list, as a double click on its row
                   ' does.
                   OpenFromSearch(f, bill)
                   ' Rows 1 and 2 of the item column must come back in the order they were
                   ' entered.
                   Assert.Equal("SALE WIDGET", f.MSF.get_TextMatrix(1, 4))
                   Assert.Equal("SALE GADGET", f.MSF.get_TextMatrix(2, 4))
                   Assert.Equal("CUSTOMER ONE", f.GridtxtPartyNm.TextBox1.Text)
                   ' Print writes the bill as HTML and shows it in the preview.
                   Answering(Sub() f.btnPrint.PerformClick(), "OK")
                   Assert.True(Global.My.MyProject.Forms.FrmBrowser.Visible)
                   Global.My.MyProject.Forms.FrmBrowser.Close()
                   ' The sale screen is closed before the bill-to-bill report is opened from the
                   ' same main window.
                   f.Close()
                   ' Nothing is received on the new bill: the bill-to-bill report lists it as outstanding.
                   Dim detail = New AccountReportTests(host).Report(main, main.BillToBillReportToolStripMenuItem, "C:\temp1\5.html", Sub(r)
                                                                                                                                 CType(r, Frm_BilToBilReport).ComboBox1.SelectedItem = "SALE"
                                                                                                                                 CType(r, Frm_BilToBilReport).RbOutDetail.Checked = True
                                                                                                                             End Sub)
                   ' Row of the new bill: number, today's date as dd-MM-yy, two empty cells,
                   ' billed 37.00, received 0.00 and pending 37 - 0 = 37.00.
                   Assert.Contains("<tr><td class=""r"">" & bill & "</td><td>" & Date.Today.ToString("dd-MM-yy") & "</td><td></td><td></td><td class=""r"">37.00</td><td class=""r"">0.00</td><td class=""r"">37.00</td></tr>", detail)
                   LogOff(main)
               End Sub)
        ' Inv001.html is the bill written by the print above.
        Dim printed As String = IO.File.ReadAllText(IO.Path.Combine(host.AppDir, "C:\Temp1\Inv001.html"))
        Assert.Contains("CUSTOMER ONE", printed)
        ' The amount in words appears in the same wording as KS002.Class1.NumToText's tested
        ' output: 37 reads Rupees Thirty Seven Only.
        Assert.Contains("RUPEES : </b> Rupees Thirty Seven Only", printed)
        Dim ent As Object = host.Scalar("select EntNo from TrnSale where PartyNm='CUSTOMER ONE'")
        ' Ta15 holds the bill's net 37, the 35 of the lines plus 1.75 VAT rounded.
        Assert.Equal(37.0, CDbl(host.Scalar("select Ta15 from TrnSale where EntNo=@p0", ent)))
        ' ItQty of the two saved lines sums to 2 + 3 = 5.
        Assert.Equal(5.0, CDbl(host.Scalar("select sum(ItQty) from TrnSaleL where EntNo=@p0", ent)))
        ' The party is debited and the sale head credited with the net amount; the head's sale balance grows by it.
        Assert.Equal(37.0, CDbl(host.Scalar("select sum(DrAmt) from TrnLedger where EntNo=@p0 and CdAcc=9502", ent)))
        Assert.Equal(37.0, CDbl(host.Scalar("select sum(CrAmt) from TrnLedger where EntNo=@p0 and CdAcc=9501", ent)))
        ' The sale head's SaleBal is 37 after this one bill.
        Assert.Equal(37.0, CDbl(host.Scalar("select SaleBal from MstLedger where CdLed=9501")))
    End Sub

    ''' <summary>Runs the test with the cash book that PaymentTests uses and a party; a cash book it had to add goes again after, as PaymentTests adds its own.</summary>
    Sub WithCashBook(test As Action)
        ' The CASH BOOK group is added with code 9201 only if no group of that name exists, and is
        ' left in place afterwards.
        host.Exec("IF NOT EXISTS (select 1 from MstGrp where GrpNmE='CASH BOOK') INSERT INTO MstGrp (CdGrp, GrpNmE, AccTyp) VALUES (9201, 'CASH BOOK', 'AS')")
        ' added records whether this call creates CASH IN HAND, so the Finally below removes only
        ' a ledger this call made.
        Dim added As Boolean = CInt(host.Scalar("select count(*) from MstLedger where LedNmE='CASH IN HAND'")) = 0
        ' The cash ledger takes its CdGrp from whichever CASH BOOK group exists, whatever that
        ' group's code is.
        If added Then host.Exec("INSERT INTO MstLedger (LedNmE, CdLed, CdGrp, Approve, TableName, Deactive) SELECT 'CASH IN HAND', 9211, CdGrp, '1', 'Ledger', 'N' FROM MstGrp WHERE GrpNmE='CASH BOOK'")
        ' PAY PARTY 9712 is added if missing and kept for later calls.
        host.Exec("IF NOT EXISTS (select 1 from MstLedger where CdLed=9712) INSERT INTO MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) VALUES ('PAY PARTY', 9712, 0, '1', 'SC', 'Ledger', 'N')")
        Try
            test()
        Finally
            ' Runs even when the test fails; a CASH IN HAND ledger that existed before the call is
            ' left alone.
            If added Then host.Exec("delete from MstLedger where LedNmE='CASH IN HAND'")
        End Try
    End Sub

    <Fact>
    Public Sub Payment_posts_the_voucher_to_the_ledger_of_the_party_and_the_cash_book()
        WithCashBook(Sub()
            Dim said As New List(Of String)
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim f = Open(Of Frm_PaymentReceipt)(main, main.PaymentReceiptToolStripMenuItem)
                       ' The same screen is filled twice: first with an empty amount, which the
                       ' save must refuse, then with 100.
                       For Each amount In {"", "100"}
                           f.cmbpaycashbank.SelectedItem = "Cash"
                           f.cmbpaydetail.SelectedItem = "CASH IN HAND"
                           f.gridpaypartynm.TextBox1.Text = "PAY PARTY"
                           ' Enter on the party name is answered OK, and whatever it returns is
                           ' recorded between the save markers.
                           said.AddRange(Answering(Sub() KeyPress(f.gridpaypartynm.TextBox1, ChrW(13)), "OK"))
                           f.mktpaydate.Text = Date.Today.ToString("dd/MM/yyyy")
                           f.txtpayvoucher.Text = "7"
                           f.txtpayamt.Text = amount
                           ' The marker tells which save each following message came from.
                           said.Add("--save " & amount)
                           ' The answers "Yes" and "OK" are offered to the save; the refused first
                           ' save returns only its own message.
                           said.AddRange(Answering(Sub() f.btnsave1.PerformClick(), "Yes", "OK"))
                       Next
                       said.AddRange(Answering(Sub() f.Close(), "OK"))
                       LogOff(main)
                   End Sub)
            ' An empty amount is refused; the voucher then saves.
            Assert.Equal({"--save ", "Enter The Amount", "--save 100", "Are You Sure Want To Insert The Data", "Data Is Inserted Sucessfully"}, said)
            ' Only the second save stored a voucher: TrnPayRec for party 9712 sums to 100.
            Assert.Equal(100.0, CDbl(host.Scalar("select sum(Amt) from TrnPayRec where CdPty=9712")))
            ' The party is debited and the cash book credited.
            Assert.Equal(100.0, CDbl(host.Scalar("select sum(DrAmt) from TrnLedger where CdAcc=9712")))
            ' The cash ledger 9211 carries the matching credit of 100, with CdRef pointing back at
            ' party 9712.
            Assert.Equal(100.0, CDbl(host.Scalar("select sum(CrAmt) from TrnLedger where CdAcc=9211 and CdRef=9712")))
        End Sub)
    End Sub
    <Fact>
    Public Sub Payment_with_an_impossible_date_asks_for_the_date()
        WithCashBook(Sub()
            Dim said As New List(Of String)
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim f = Open(Of Frm_PaymentReceipt)(main, main.PaymentReceiptToolStripMenuItem)
                       f.cmbpaycashbank.SelectedItem = "Cash"
                       f.cmbpaydetail.SelectedItem = "CASH IN HAND"
                       f.gridpaypartynm.TextBox1.Text = "PAY PARTY"
                       Answering(Sub() KeyPress(f.gridpaypartynm.TextBox1, ChrW(13)), "OK")
                       ' Month 13.
                       f.mktpaydate.Text = "10/13/" & Date.Today.Year
                       f.txtpayvoucher.Text = "10"
                       f.txtpayamt.Text = "20"
                       ' The save answers "Yes" and "OK" if asked, but only the date prompt may
                       ' come back.
                       said.AddRange(Answering(Sub() f.btnsave1.PerformClick(), "Yes", "OK"))
                       Answering(Sub() f.Close(), "OK")
                       LogOff(main)
                   End Sub)
            ' No confirmation message appears, so the save stops at the date check before asking
            ' to insert.
            Assert.Equal({"Enter The Date"}, said)
        End Sub)
    End Sub
    <Fact>
    Public Sub Receipt_against_a_sale_bill_posts_bill_to_bill_and_lowers_what_the_bill_has_pending()
        WithCashBook(Sub()
            ' BILL PARTY 9713 has BilSta '1' and no due days or interest rate.
            host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, BilSta, DueDay, DuePer, TableName, Deactive) values ('BILL PARTY', 9713, 0, '1', 'SD', '1', 0, 0, 'Ledger', 'N')")
            ' Sale bill T 9001 of 80 for BILL PARTY, three days old, with nothing received yet
            ' (RecPayemt 0).
            host.Exec("insert into TrnSale (EntNo, InvNo, PTyp, InvDT, PartyNm, CdLed, Ta15, RecPayemt, IsEditDel) values (1000901, '9001', 'T', @p0, 'BILL PARTY', 9713, 80, 0, 'C')", Date.Today.AddDays(-3))
            Dim said As New List(Of String)
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim f = Open(Of Frm_PaymentReceipt)(main, main.PaymentReceiptToolStripMenuItem)
                       ' The screen's second tab, where the receipt is entered.
                       f.TabControl1.SelectedIndex = 1
                       f.cmbpaycashbank.SelectedItem = "Cash"
                       f.cmbpaydetail.SelectedItem = "CASH IN HAND"
                       f.gridpaypartynm.TextBox1.Text = "BILL PARTY"
                       said.AddRange(Answering(Sub() KeyPress(f.gridpaypartynm.TextBox1, ChrW(13)), "OK"))
                       f.mktpaydate.Text = Date.Today.ToString("dd/MM/yyyy")
                       f.txtpayvoucher.Text = "8"
                       f.cmbAgainst.SelectedItem = "SALE"
                       f.txtpayamt.Text = "50"
                       ' Enter on the amount loads the party's pending bills of the kind chosen in
                       ' cmbAgainst into MSF1.
                       said.AddRange(Answering(Sub() KeyPress(f.txtpayamt, ChrW(13)), "OK"))
                       ' The party's pending sale bill is listed; 50 of it is received.
                       Assert.Equal("T-9001", f.MSF1.get_TextMatrix(1, 2))
                       f.txtset.Text = "50"
                       ' 50 of the bill's 80 is set against it, leaving 80 - 50 = 30 pending.
                       said.AddRange(Answering(Sub() KeyPress(f.txtset, ChrW(13)), "OK"))
                       said.Add("--save")
                       said.AddRange(Answering(Sub() f.btnsave1.PerformClick(), "Yes", "OK"))
                       said.AddRange(Answering(Sub() f.Close(), "OK"))
                       LogOff(main)
                   End Sub)
            ' Only the save's confirmation and success messages may appear; the Enter and close
            ' steps must return nothing.
            Assert.Equal({"--save", "Are You Sure Want To Insert The Data", "Data Is Inserted Sucessfully"}, said)
            ' The bill-to-bill row for the sale bill (PurSalEntNo 1000901) records the 50
            ' received.
            Assert.Equal(50.0, CDbl(host.Scalar("select TotAmt from TrnBilToBil where PurSalEntNo=1000901")))
            ' RecPayemt rises from 0 to 50, so what the bill has pending falls from 80 to 30.
            Assert.Equal(50.0, CDbl(host.Scalar("select RecPayemt from TrnSale where EntNo=1000901")))
            ' The party is credited with the 50 received.
            Assert.Equal(50.0, CDbl(host.Scalar("select sum(CrAmt) from TrnLedger where CdAcc=9713")))
        End Sub)
    End Sub
    <Fact>
    Public Sub Payment_against_a_purchase_bill_keeps_its_waived_interest_as_the_interest_status()
        WithCashBook(Sub()
            host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, BilSta, DueDay, DuePer, TableName, Deactive) values ('BILL SUPPLIER', 9715, 0, '1', 'SC', '1', 0, 0, 'Ledger', 'N')")
            ' Purchase bill 9002 of 80 for supplier 9715, three days old, with IntSta 'Y' and
            ' nothing paid yet.
            host.Exec("insert into TrnPur (EntNo, InvNo, InvDT, CdLed, Ta15, RecPayemt, IsEditDel, IntSta) values (1000902, '9002', @p0, 9715, 80, 0, 'C', 'Y')", Date.Today.AddDays(-3))
            Dim said As New List(Of String)
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim f = Open(Of Frm_PaymentReceipt)(main, main.PaymentReceiptToolStripMenuItem)
                       f.cmbpaycashbank.SelectedItem = "Cash"
                       f.cmbpaydetail.SelectedItem = "CASH IN HAND"
                       f.gridpaypartynm.TextBox1.Text = "BILL SUPPLIER"
                       said.AddRange(Answering(Sub() KeyPress(f.gridpaypartynm.TextBox1, ChrW(13)), "OK"))
                       f.mktpaydate.Text = Date.Today.ToString("dd/MM/yyyy")
                       f.txtpayvoucher.Text = "9"
                       f.cmbAgainst.SelectedItem = "PURCHASE"
                       f.txtpayamt.Text = "50"
                       ' Enter on the amount loads the supplier's pending purchase bills into
                       ' MSF1.
                       said.AddRange(Answering(Sub() KeyPress(f.txtpayamt, ChrW(13)), "OK"))
                       ' The bill is listed with its interest waived (IntSta Y in column 14); 50 of it is paid.
                       Assert.Equal("9002", f.MSF1.get_TextMatrix(1, 2))
                       Assert.Equal("Y", f.MSF1.get_TextMatrix(1, 14))
                       ' 50 of the bill's 80 is paid.
                       f.txtset.Text = "50"
                       said.Add("--save")
                       said.AddRange(Answering(Sub() f.btnsave1.PerformClick(), "Yes", "OK"))
                       said.AddRange(Answering(Sub() f.Close(), "OK"))
                       LogOff(main)
                   End Sub)
            Assert.Equal({"--save", "Are You Sure Want To Insert The Data", "Data Is Inserted Sucessfully"}, said)
            ' RecPayemt moves from 0 to 50.
            Assert.Equal(50.0, CDbl(host.Scalar("select RecPayemt from TrnPur where EntNo=1000902")))
            ' The bill keeps its interest status, and is not marked as a bill left out of the list.
            Assert.Equal("Y", CStr(host.Scalar("select IntSta from TrnPur where EntNo=1000902")))
            ' Convert.ToString turns a NULL BSta into an empty string, so a NULL passes this check
            ' as well.
            Assert.NotEqual("Y", Convert.ToString(host.Scalar("select BSta from TrnPur where EntNo=1000902")))
        End Sub)
    End Sub
    <Fact>
    Public Sub Journal_voucher_posts_equal_debit_and_credit_lines()
        ' An expense ledger 9721 and an income ledger 9722 for the two sides of the voucher.
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('JV DEBIT', 9721, 0, '1', 'EX', 'Ledger', 'N'), ('JV CREDIT', 9722, 0, '1', 'IN', 'Ledger', 'N')")
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_J_voucher)(main, main.JournalVovcharToolStripMenuItem)
                   f.gridpartynm.TextBox1.Text = "JV DEBIT"
                   KeyPress(f.gridpartynm.TextBox1, ChrW(13))
                   f.txtdebit.Text = "120"
                   KeyPress(f.txtdebit, ChrW(13))
                   f.txtdiscription.Text = "rent"
                   KeyPress(f.txtdiscription, ChrW(13))
                   ' The same account twice is refused.
                   f.gridpartynm.TextBox1.Text = "JV DEBIT"
                   said.AddRange(Answering(Sub() KeyPress(f.gridpartynm.TextBox1, ChrW(13)), "OK"))
                   f.gridpartynm.TextBox1.Text = "JV CREDIT"
                   KeyPress(f.gridpartynm.TextBox1, ChrW(13))   ' the credit that balances is proposed
                   Assert.Equal("120", f.txtcredit.Text)
                   KeyPress(f.txtcredit, ChrW(13))
                   KeyPress(f.txtdiscription, ChrW(13))
                   said.AddRange(Answering(Sub() f.btnsave.PerformClick(), "Yes", "OK"))
                   said.AddRange(Answering(Sub() f.Close(), "OK"))
                   LogOff(main)
               End Sub)
        ' Exactly three messages, in order: the duplicate refusal, then the save's confirmation
        ' and success.
        Assert.Equal({"Party already exist.", "Are You Sure Want To Insert The Data", "Data saved successfully..."}, said)
        ' The debit ledger nets +120 and the credit ledger -120, so the voucher balances.
        Assert.Equal(120.0, CDbl(host.Scalar("select sum(DrAmt) - sum(CrAmt) from TrnLedger where CdAcc=9721")))
        Assert.Equal(-120.0, CDbl(host.Scalar("select sum(DrAmt) - sum(CrAmt) from TrnLedger where CdAcc=9722")))
        ' The postings are dated today, the date the voucher screen opens with.
        Assert.Equal(Date.Today, CDate(host.Scalar("select max(LedDt) from TrnLedger where CdAcc=9722")))
    End Sub
    ''' <summary>Saves a journal voucher of the amount from the first ledger to the second and opens it again for editing.</summary>
    Function SavedVoucher(main As MDIParent1, debitParty As String, creditParty As String, amount As String) As Frm_J_voucher
        ' The same key sequence as the journal voucher test, without a description and without the
        ' duplicate step; the credit accepts whatever amount is proposed to balance the debit.
        Dim f = Open(Of Frm_J_voucher)(main, main.JournalVovcharToolStripMenuItem)
        f.gridpartynm.TextBox1.Text = debitParty
        KeyPress(f.gridpartynm.TextBox1, ChrW(13))
        f.txtdebit.Text = amount
        KeyPress(f.txtdebit, ChrW(13))
        KeyPress(f.txtdiscription, ChrW(13))
        f.gridpartynm.TextBox1.Text = creditParty
        KeyPress(f.gridpartynm.TextBox1, ChrW(13))
        KeyPress(f.txtcredit, ChrW(13))
        KeyPress(f.txtdiscription, ChrW(13))
        ' The save must return the success message; Contains allows the confirmation alongside it.
        Assert.Contains("Data saved successfully...", Answering(Sub() f.btnsave.PerformClick(), "Yes", "OK"))
        ' The voucher number is the highest jv of the debitParty's rows in TrnPayRec whose TrnType
        ' is 'jv', so the voucher just saved is found even when older vouchers exist.
        Dim jv As String = CStr(host.Scalar("select max(p.jv) from TrnPayRec p join MstLedger l on l.CdLed = p.CdPty where p.TrnType = 'jv' and l.LedNmE = @p0", debitParty))
        ' What a double click on the voucher in the search grid does.
        f.filltextbox(jv, debitParty)
        Assert.Equal("EDIT MODE", f.lblmode.Text)
        ' The screen is returned open; the caller closes it.
        Return f
    End Function
    <Fact>
    Public Sub Journal_voucher_deleted_takes_its_ledger_postings_with_it()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('JV DROP DEBIT', 9723, 0, '1', 'EX', 'Ledger', 'N'), ('JV DROP CREDIT', 9724, 0, '1', 'IN', 'Ledger', 'N')")
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = SavedVoucher(main, "JV DROP DEBIT", "JV DROP CREDIT", "80")
                   ' The saved voucher posted two ledger lines, one per ledger.
                   Assert.Equal(2, CInt(host.Scalar("select count(*) from TrnLedger where CdAcc in (9723, 9724)")))
                   ' Delete confirms with "Yes", then reports success with "OK".
                   said.AddRange(Answering(Sub() f.btndelete.PerformClick(), "Yes", "OK"))
                   Answering(Sub() f.Close(), "OK")
                   LogOff(main)
               End Sub)
        Assert.Equal({"Are You Sure Want To Delete", "Data Is Deleted Sucessfully"}, said)
        ' Both postings are gone once the voucher is deleted.
        Assert.Equal(0, CInt(host.Scalar("select count(*) from TrnLedger where CdAcc in (9723, 9724)")))
    End Sub
    <Fact>
    Public Sub Journal_voucher_edited_out_of_balance_is_refused_and_kept_whole()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('JV KEEP DEBIT', 9725, 0, '1', 'EX', 'Ledger', 'N'), ('JV KEEP CREDIT', 9726, 0, '1', 'IN', 'Ledger', 'N')")
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = SavedVoucher(main, "JV KEEP DEBIT", "JV KEEP CREDIT", "70")
                   ' A click on the credit line takes it out of the grid for re-entry; saving now leaves the debit alone.
                   f.MSFGrid1.Row = 2
                   ' Raises OnClick on the grid's first child control, as a click on that row
                   ' does.
                   Raise(f.MSFGrid1.Controls(0), "OnClick", EventArgs.Empty)
                   ' Saving with only the debit left makes the totals 70 debit against 0 credit.
                   said.AddRange(Answering(Sub() f.btnsave.PerformClick(), "Yes", "OK"))
                   Answering(Sub() f.Close(), "OK")
                   LogOff(main)
               End Sub)
        ' The update is confirmed, then refused for the unequal totals; no success message
        ' follows.
        Assert.Equal({"Are You Sure Want To Updated The Data", "Total credit and Debit must be Equal"}, said)
        ' Both voucher rows stay current (IsEditDel 'C'), so the refused update changed nothing.
        Assert.Equal(2, CInt(host.Scalar("select count(*) from TrnPayRec where CdPty in (9725, 9726) and IsEditDel = 'C'")))
        ' Both ledger postings remain as well.
        Assert.Equal(2, CInt(host.Scalar("select count(*) from TrnLedger where CdAcc in (9725, 9726)")))
    End Sub
    <Fact>
    Public Sub Sale_report_for_a_party_lists_its_bills_lines_and_totals_each_bill_once()
        SaleMasters()
        host.Exec("insert into MstLedger (LedNmE, CdLed, Approve, AccTy, TableName, Deactive) values ('REPORT CUSTOMER', 9503, '1', 'SD', 'Ledger', 'N')")
        ' Bill 9002 of REPORT CUSTOMER under head '9501': NtWt 35 is the sum of the lines below, 2
        ' x 10 = 20 and 3 x 5 = 15, and the net Ta15 is 37.
        host.Exec("insert into TrnSale (EntNo, InvNo, InvDT, PTyp, CCtyp, cbSalTyp, SALHead, CdLed, PartyNm, RegCol, NtWt, Ta15, IsEditDel) values (1000951, '9002', @p0, 'T', 'R', 'RL', '9501', 9503, 'REPORT CUSTOMER', 10001, 35, 37, 'C')", Date.Today)
        host.Exec("insert into TrnSaleL (EntNo, CdItem, ItQty, Rate, ItAmt) values (1000951, 9601, 2, 10, 20), (1000951, 9602, 3, 5, 15)")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Salereport)(main, main.SaleReportToolStripMenuItem)
                   f.chkpartynm.Checked = True
                   f.gridpartynm.TextBox1.Text = "REPORT CUSTOMER"
                   Assert.Empty(Answering(Sub() f.btnshow.PerformClick(), "OK"))
                   Assert.True(Global.My.MyProject.Forms.FrmBrowser.Visible)
                   Global.My.MyProject.Forms.FrmBrowser.Close()
                   f.Close()
                   LogOff(main)
               End Sub)
        Dim html As String = IO.File.ReadAllText(IO.Path.Combine(host.AppDir, "C:\temp1\2.html"))
        ' The first line of the bill shows the bill's net 37.00 in the last column.
        Assert.Contains("<td>REPORT CUSTOMER</td><td>SALE WIDGET</td><td class=""r"">2.000</td><td class=""r"">10.00</td><td class=""r"">20.00</td><td class=""r"">37.00</td></tr>", html)
        ' The second line of the same bill leaves that last cell empty.
        Assert.Contains("<td>SALE GADGET</td><td class=""r"">3.000</td><td class=""r"">5.00</td><td class=""r"">15.00</td><td class=""r""></td></tr>", html)
        ' The bill's net amount is printed once, and counted once in the grand total.
        Assert.Contains("<td class=""r""><b>5.000</b></td><td class=""r""><b></b></td><td class=""r""><b>35.00</b></td><td class=""r""><b>37.00</b></td></tr>", html)
    End Sub
    <Fact>
    Public Sub Send_SMS_queues_the_message_in_SMS001_and_SMS_detail_lists_it()
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_SendSMS)(main, main.SendSMSToolStripMenuItem)
                   ' The first send has text but no mobile number and must be refused.
                   f.txtsmstext.Text = "stock arrived"
                   said.AddRange(Answering(Sub() f.BtnSend.PerformClick(), "OK"))
                   f.txtMobNo.Text = "9876543210"
                   f.txtsmstext.Text = "stock arrived"
                   ' The second send uses the same text with a ten-digit number.
                   said.AddRange(Answering(Sub() f.BtnSend.PerformClick(), "OK"))
                   f.Close()
                   Dim d = Open(Of Frm_SMSDetail)(main, main.SMSDetailToolStripMenuItem)
                   ' The detail screen is searched with entry number 0; the sent number must be
                   ' among the values in cell 2 of its rows.
                   d.txtentno.Text = "0"
                   said.AddRange(Answering(Sub() d.brnsearch.PerformClick(), "OK"))
                   Assert.Contains("9876543210", d.DGV1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(2).Value)))
                   d.Close()
                   LogOff(main)
               End Sub)
        ' Only the first, refused send produces a message.
        Assert.Equal({"Please Enter a Valid Mobile Number."}, said)
        ' EndsWith accepts any text before "..stock arrived" in the queued row.
        Assert.EndsWith("..stock arrived", CStr(host.Scalar("select SMSText from SMS001.dbo.SendSMS where MobileNo='9876543210'")))
    End Sub
    <Fact>
    Public Sub Bank_reconciliation_marks_a_cheque_passed_on_its_date()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('RECO BANK', 9831, 0, '1', 'BB', 'Ledger', 'N'), ('RECO PARTY', 9832, 0, '1', 'SC', 'Ledger', 'N')")
        ' A cheque payment of 300 credited to the bank two days ago, with no status or clearing
        ' date yet.
        host.Exec("insert into TrnLedger (CdAcc, CdRef, DrAmt, CrAmt, EntNo, Etyp, Serial, ChqNo, LedDt, Data) values (9831, 9832, 0, 300, 77, 'Pay', '1', '123456', @p0, 'PAY')", Date.Today.AddDays(-2))
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_BankReconciliation)(main, main.BankReconciliationToolStripMenuItem)
                   f.GridtxtBankName.TextBox1.Text = "RECO BANK"
                   said.AddRange(Answering(Sub() KeyPress(f.GridtxtBankName.TextBox1, ChrW(13)), "OK"))
                   ' The book balance is 0 debit - 300 credit = -300.00.
                   Assert.Equal("-300.00", f.txtBookBalance.Text)
                   Assert.Equal("123456", CStr(f.dgvReco("Cheque No.", 0).Value))
                   ' Enter on the status marks the cheque passed and opens the date on its pass date cell.
                   f.dgvReco.CurrentCell = f.dgvReco("Status", 0)
                   Raise(f.dgvReco, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                   Assert.Equal("Yes", CStr(f.dgvReco("Status", 0).Value))
                   ' Today is entered as the pass date and taken with Enter.
                   f.dtpReco.Value = Date.Today
                   KeyPress(f.dtpReco, ChrW(13))
                   said.AddRange(Answering(Sub() f.btnSave.PerformClick(), "Yes", "OK"))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Only the save's confirmation and success messages appear.
        Assert.Equal({"Are You Sure ?, Want to Save", "Record(s) Updated Successfully"}, said)
        ' The row's Status is stored as "1" for the "Yes" shown in the grid.
        Assert.Equal("1", CStr(host.Scalar("select Status from TrnLedger where CdAcc=9831")))
        ' ClearingDt holds the pass date entered on the screen.
        Assert.Equal(Date.Today, CDate(host.Scalar("select ClearingDt from TrnLedger where CdAcc=9831")))
    End Sub
    <Fact>
    Public Sub Bank_statement_counts_a_cheque_passed_on_its_from_date_once()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('STMT BANK', 9833, 0, '1', 'BB', 'Ledger', 'N'), ('STMT PARTY', 9834, 0, '1', 'SC', 'Ledger', 'N')")
        ' A cheque of 300, dated two days ago, already passed today (Status '1', ClearingDt
        ' today).
        host.Exec("insert into TrnLedger (CdAcc, CdRef, DrAmt, CrAmt, EntNo, Etyp, Serial, ChqNo, LedDt, ClearingDt, Status, Data) values (9833, 9834, 0, 300, 78, 'Pay', '1', '654321', @p0, @p1, '1', 'PAY')", Date.Today.AddDays(-2), Date.Today)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_BankReconciliation)(main, main.BankReconciliationToolStripMenuItem)
                   ' rbtReport and rbtBankStatement switch the screen to printing the bank
                   ' statement.
                   f.rbtReport.Checked = True
                   f.rbtBankStatement.Checked = True
                   f.GridtxtBankName.TextBox1.Text = "STMT BANK"
                   f.dtpickerfrom.Value = Date.Today
                   f.dtpickerto.Value = Date.Today
                   f.ComboBox1.Text = "WIN"
                   ' The old 3.html is removed first, so the read below succeeds only on a file
                   ' this print wrote.
                   If IO.File.Exists("C:\temp1\3.html") Then IO.File.Delete("C:\temp1\3.html")
                   Answering(Sub() f.btnprint1.PerformClick(), "OK")
                   For Each br In Application.OpenForms.OfType(Of FrmBrowser)().ToList() : br.Close() : Next
                   f.Close()
                   LogOff(main)
               End Sub)
        ' The cheque passed on the from date is a row of the statement, not also part of its opening balance.
        Dim html As String = IO.File.ReadAllText("C:\temp1\3.html")
        ' Counted once, the cheque gives a closing credit of 300.00; counted in the opening
        ' balance as well, the credit would be 600.00.
        Assert.Contains("<td>Closing Balance</td><td class=""r"">0.00</td><td class=""r"">300.00</td>", html)
    End Sub
    <Fact>
    Public Sub Tender_saves_a_work_order_with_its_works()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('WO PARTY', 9841, 0, '1', 'SD', 'Ledger', 'N')")
        Dim said As New List(Of String)
        Dim order As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_NewWorkOrder)(main, main.TenderToolStripMenuItem)
                   order = f.txtOrderno.Text   ' the next order number is proposed
                   f.gridtxtDepartment.TextBox1.Text = "GENERAL"
                   ' Row 1, column 1 is the first work's name cell, where entry begins.
                   f.MSF1.Row = 1
                   f.MSF1.Col = 1
                   ' Each work: name, unit, rate, quantity; the amount is worked out, Enter takes it and starts the next line.
                   For Each work In {({"PAINTING", "SQM", "50", "2"}), ({"WIRING", "NOS", "30", "3"})}
                       ' Each work adds an empty fifth entry for the amount cell.
                       For Each cell In work.Concat({""})
                           f.txtset1.Text = cell
                           ' For the amount cell the worked-out value already in column 5 of the
                           ' current row is put back, and Enter takes it and moves to the next
                           ' line.
                           If cell = "" Then f.txtset1.Text = f.MSF1.get_TextMatrix(f.MSF1.Row, 5)
                           KeyPress(f.txtset1, ChrW(13))
                       Next
                   Next
                   ' The first save, with no party chosen, must be refused.
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick(), "OK"))
                   f.GridtxtPartyNm.TextBox1.Text = "WO PARTY"
                   ' With the party set, the save is confirmed and succeeds.
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick(), "Yes", "OK"))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Three messages in order: the party refusal, then the insert confirmation and success.
        Assert.Equal({"Please Select Party Name..", "Are U Sure Want To Insert..?", "Data Inserted Successfully..."}, said)
        Assert.NotEqual("", order)
        ' The saved order is found by the order number the screen proposed.
        Dim ent As Object = host.Scalar("select Entno from TrnTender where OrderNo=@p0", order)
        Assert.Equal(9841L, CLng(host.Scalar("select CdLed from TrnTender where Entno=@p0", ent)))
        ' TotAmt is 50 x 2 + 30 x 3 = 100 + 90 = 190.
        Assert.Equal(190.0, CDbl(host.Scalar("select TotAmt from TrnTender where Entno=@p0", ent)))
        ' The two saved lines sum to the same 190.
        Assert.Equal(190.0, CDbl(host.Scalar("select sum(Amount) from TrnTenderL where Entno=@p0", ent)))
    End Sub
    ''' <summary>Opens the work order screen and the order of the given number from its search list, as a double click does.</summary>
    Function OpenedWorkOrder(main As MDIParent1, orderNo As String) As Frm_NewWorkOrder
        Dim f = Open(Of Frm_NewWorkOrder)(main, main.TenderToolStripMenuItem)
        ' The search fills DGV with the orders; cell 1 of a row holds the order number.
        Answering(Sub() f.btnsearch1.PerformClick(), "OK")
        Dim row = f.DGV.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = orderNo)
        ' The current cell is moved to the row's first cell before the double click, which acts on
        ' the current row.
        f.DGV.CurrentCell = row.Cells(0)
        Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
        Return f
    End Function
    <Fact>
    Public Sub Tender_edit_keeps_two_identical_works_of_the_order()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('WO TWIN PARTY', 9842, 0, '1', 'SD', 'Ledger', 'N')")
        ' Order 561 of 200, entered today for department 10001, as a current entry (IsEditDel
        ' 'C').
        host.Exec("insert into TrnTender (Entno, OrderNo, OrderDt, CdDepartment, StartDt, EndDt, CdLed, IsEditDel, TotAmt) values (5101, '561', @p0, 10001, @p0, @p0, 9842, 'C', 200)", Date.Today)
        ' Two identical lines of 2 x 50 = 100 each.
        host.Exec("insert into TrnTenderL (Entno, NmOWork, Unit, Rate, Qty, Amount) values (5101, 'PAINTING', 'SQM', 50, 2, 100), (5101, 'PAINTING', 'SQM', 50, 2, 100)")
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = OpenedWorkOrder(main, "561")
                   ' Both identical lines are loaded into MSF1, in rows 1 and 2.
                   Assert.Equal({"PAINTING", "PAINTING"}, {f.MSF1.get_TextMatrix(1, 1), f.MSF1.get_TextMatrix(2, 1)})
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick(), "Yes", "OK"))
                   f.Close()
                   LogOff(main)
               End Sub)
        Assert.Equal({"Are U Sure Want To Update..?", "Data Updated Successfully..."}, said)
        ' The update marks the original entry 5101 with 'E'.
        Assert.Equal("E", CStr(host.Scalar("select IsEditDel from TrnTender where Entno = 5101")))
        ' The current entry of order 561 is the one the update created.
        Dim ent As Object = host.Scalar("select Entno from TrnTender where OrderNo = '561' and IsEditDel = 'C'")
        ' Both identical lines survive the edit, so their sum stays 100 + 100 = 200.
        Assert.Equal(2, CInt(host.Scalar("select count(*) from TrnTenderL where Entno = @p0", ent)))
        Assert.Equal(200.0, CDbl(host.Scalar("select sum(Amount) from TrnTenderL where Entno = @p0", ent)))
    End Sub
    <Fact>
    Public Sub Work_order_print_carries_a_long_order_over_to_a_second_page()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('WO LONG PARTY', 9843, 0, '1', 'SD', 'Ledger', 'N')")
        ' Order 562 of 600: twenty lines of 3 x 10 = 30 each.
        host.Exec("insert into TrnTender (Entno, OrderNo, OrderDt, CdDepartment, StartDt, EndDt, CdLed, IsEditDel, TotAmt) values (5102, '562', @p0, 10001, @p0, @p0, 9843, 'C', 600)", Date.Today)
        For i = 1 To 20
            host.Exec("insert into TrnTenderL (Entno, NmOWork, Unit, Rate, Qty, Amount) values (5102, @p0, 'NOS', 10, 3, 30)", "WORK " & i)
        Next
        Dim html As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = OpenedWorkOrder(main, "562")
                   ' The old file is removed first, so the read below succeeds only on a file this
                   ' print wrote.
                   If IO.File.Exists("C:\Temp1\WorkOrder1.html") Then IO.File.Delete("C:\Temp1\WorkOrder1.html")
                   Answering(Sub() f.btnprint1.PerformClick(), "OK")
                   For Each br In Application.OpenForms.OfType(Of FrmBrowser)().ToList() : br.Close() : Next
                   f.Close()
                   html = IO.File.ReadAllText("C:\Temp1\WorkOrder1.html")
                   LogOff(main)
               End Sub)
        ' All twenty works are printed, and the page is broken before the first page overflows.
        Assert.Equal(20, Text.RegularExpressions.Regex.Matches(html, "<p>WORK \d+</p>").Count)
        Assert.Contains("Contd...", html)
        ' At least one work is printed after "Contd...", so the page breaks in the middle of the
        ' list.
        Assert.Contains("<p>WORK ", html.Substring(html.IndexOf("Contd...")))
    End Sub
    <Fact>
    Public Sub Work_order_clearance_closes_a_pending_order_with_its_actual_dates()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('WOC PARTY', 9851, 0, '1', 'SD', 'Ledger', 'N')")
        ' Order 551 of 100, ten days old, not yet cleared.
        host.Exec("insert into TrnTender (Entno, OrderNo, OrderDt, CdDepartment, StartDt, EndDt, CdLed, IsEditDel, TotAmt) values (5001, '551', @p0, 10001, @p0, @p0, 9851, 'C', 100)", Date.Today.AddDays(-10))
        ' The screen opens only when the Work_Order In-Menu setting is on.
        host.Exec("update MstProperty set ProValN=1 where ProForm='Work_Order' and ProNm='In-Menu'")
        Try
            Dim said As New List(Of String)
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim f = Open(Of Frm_WorkOrderClearence)(main, main.WorkOrderClearenceToolStripMenuItem)
                       ' The list of pending orders is searched after btnprint1's click; the row
                       ' whose cell 1 reads 551 is opened.
                       said.AddRange(Answering(Sub() f.btnprint1.PerformClick(), "OK"))
                       Dim row = f.DGV.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = "551")
                       f.DGV.CurrentCell = row.Cells(0)
                       Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
                       Assert.Equal("WOC PARTY", f.TxtLednm.Text)
                       f.AActualSDt.Value = Date.Today.AddDays(-3)
                       f.AActualEdt.Value = Date.Today
                       ' The first save without a remark must be refused.
                       said.AddRange(Answering(Sub() f.Btnsave.PerformClick(), "OK"))
                       f.TxtRemark.Text = "done"
                       said.AddRange(Answering(Sub() f.Btnsave.PerformClick(), "OK"))
                       f.Close()
                       LogOff(main)
                   End Sub)
            ' Two messages in order: the remark refusal, then the clearance.
            Assert.Equal({"Please Enter Remark", "Work Order Clear"}, said)
            Assert.Equal(Date.Today.AddDays(-3), CDate(host.Scalar("select ActualSDt from TrnTender where Entno=5001")))
            Assert.Equal(Date.Today, CDate(host.Scalar("select ActualEDt from TrnTender where Entno=5001")))
            Assert.Equal("done", CStr(host.Scalar("select Remark from TrnTender where Entno=5001")))
        Finally
            ' Runs even when a test step fails, setting the In-Menu value back to 0.
            host.Exec("update MstProperty set ProValN=0 where ProForm='Work_Order' and ProNm='In-Menu'")
        End Try
    End Sub
    <Fact>
    Public Sub Cheque_print_fills_the_cheque_from_the_voucher_chosen_in_the_search()
        WithCashBook(Sub()
            host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('CHEQUE PARTY', 9714, 0, '1', 'SC', 'Ledger', 'N')")
            ' Payment voucher 31 of 1500 from cash 9211 to CHEQUE PARTY, dated today, with remark
            ' rent.
            host.Exec("insert into TrnPayRec (EntNo, Etyp, VouNo, CdAcc, CdPty, Amt, TrnDt, RecTyp, Trntype, CheNo, Remk, IsEditDel) values (1000981, 'Pay', 31, 9211, 9714, 1500, @p0, 'Cash', 'Pay', '', 'rent', 'C')", Date.Today)
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim f = Open(Of Frm_PaymentReceipt)(main, main.PaymentReceiptToolStripMenuItem)
                       ' The search fills dgvsearch; cell 1 of each row holds the party name.
                       Answering(Sub() f.btnsearch1.PerformClick(), "OK")
                       Dim row = f.dgvsearch.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = "CHEQUE PARTY")
                       f.dgvsearch.CurrentCell = row.Cells(1)
                       ' The cheque screen is filled from the voucher in the current row of the
                       ' search grid.
                       f.btnchequeprint.PerformClick()
                       Dim c As FrmChequePrint = Global.My.MyProject.Forms.FrmChequePrint
                       Assert.Equal("CHEQUE PARTY", c.lblprtynm.Text)
                       ' The figure is prefixed with asterisks: 1500 shows as ***1500.00.
                       Assert.Equal("***1500.00", c.lblamtnum.Text)
                       ' Written in the same wording as KS002.Class1.NumToText's tested output.
                       Assert.Equal("Rupees One Thousand Five Hundred Only", c.lblamtword.Text)
                       ' The not-over amount is one rupee above the cheque: 1500 + 1 = 1501.00.
                       Assert.Equal(" Not Over Rs.1501.00", c.lblntover.Text)
                       ' Print opens the preview of its PrintDocument (Mono draws no page without an installed printer).
                       Assert.Contains("[dialog PrintPreviewDialog: ]", Answering(Sub() c.btnPrint.PerformClick(), "OK"))
                       c.Close()
                       f.Close()
                       LogOff(main)
                   End Sub)
        End Sub)
    End Sub
    <Fact>
    Public Sub Sale_entry_opened_from_the_search_on_a_work_order_bill_keeps_save_off()
        SaleMasters()
        ' Bill 9061 with OrderType 'W', inserted only if entry 9003031 is missing.
        host.Exec("if not exists (select * from TrnSale where EntNo=9003031) insert into TrnSale (EntNo, InvNo, InvDT, PTyp, CCtyp, cbSalTyp, SALHead, CdLed, RegCol, NtWt, Ta15, OrderType, IsEditDel) values (9003031, '9061', @p0, 'T', 'R', 'RL', '9501', 9502, 10001, 35, 37, 'W', 'C')", Date.Today)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_SaleEntry)(main, main.SaleEntryToolStripMenuItem)
                   ' The entry type starts as Direct before the search.
                   f.cmbEntryType.SelectedItem = "Direct"
                   Answering(Sub() f.btnsearch.PerformClick(), "OK")
                   Answering(Sub() OpenFromSearch(f, "9061"), "OK")
                   ' Opening the bill sets the entry type to Work Order.
                   Assert.Equal("Work Order", f.cmbEntryType.Text)
                   ' A work order bill is not saved again from this screen.
                   Assert.False(f.btnsave.Enabled)
                   ' The entry type is set back to Direct before the screen closes.
                   f.cmbEntryType.SelectedItem = "Direct"
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Sale_entry_tax_grid_shows_a_tax_line_stored_without_sign_or_formula_as_added_with_no_formula()
        SaleMasters()
        ' The earlier rows of set -901 are deleted first, so the test can run again.
        host.Exec("delete from MstComTax where EntNo=-901")
        host.Exec("delete from MstTaxFeild where EntNo=-901")
        ' An older tax set of the Sale commodity, in force for bills of 1995: its VAT line has no sign and no formula.
        host.Exec("insert into MstComTax (EntNo, MstID, EffDt, comname) values (-901, 10002, '1990-01-01', 'Sale')")
        host.Exec("insert into MstTaxFeild (EntNo, taxname, addless, Per, TString, SOrder, Display, DOrder, ReVCal) values (-901, 'VAT', NULL, 5, NULL, 1, 1, 1, 0)")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_SaleEntry)(main, main.SaleEntryToolStripMenuItem)
                   f.dtpbilldt.Text = "01/01/1995"
                   ' New keeps the bill date and loads the tax set in force on it.
                   Answering(Sub() f.btnnew.PerformClick(), "OK")
                   ' Columns 1, 2 and 5 of the tax grid's first row hold the name, the sign and
                   ' the formula: the NULL sign shows as "+" and the NULL formula as an empty
                   ' cell.
                   Assert.Equal({"VAT", "+", ""}, {f.MSF1.get_TextMatrix(1, 1), f.MSF1.get_TextMatrix(1, 2), f.MSF1.get_TextMatrix(1, 5)})
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Sale_search_total_counts_the_amount_of_a_bill_listed_before_one_without_amount_once()
        host.Exec("if not exists (select * from MstLedger where CdLed=9504) insert into MstLedger (LedNmE, CdLed, Approve, AccTy, TableName, Deactive) values ('SEARCH CUSTOMER', 9504, '1', 'SD', 'Ledger', 'N')")
        ' Bills -9081 and -9082 are removed first, so the test can run again.
        host.Exec("delete from TrnSale where EntNo in (-9081, -9082)")
        ' Both bills of 9504 are dated today: 9081 with an amount of 40 and 9082 with a NULL
        ' amount.
        host.Exec("insert into TrnSale (EntNo, InvNo, InvDT, PTyp, CCtyp, cbSalTyp, CdLed, Ta15, IsEditDel) values (-9081, '9081', @p0, 'T', 'R', 'RL', 9504, 40, 'C'), (-9082, '9082', @p0, 'T', 'R', 'RL', 9504, NULL, 'C')", Date.Today)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_SaleEntry)(main, main.SaleEntryToolStripMenuItem)
                   Answering(Sub() f.btnsearch.PerformClick(), "OK")
                   ' The party's bills in the search's order, date then bill number: the one of 40, then the one without an amount.
                   f.Gridtxtparty.TextBox1.Text = "SEARCH CUSTOMER"
                   Answering(Sub() f.btnfind.PerformClick(), "OK")
                   ' Only the bill of 40 carries an amount, so lblassval shows 40 and not 40 + 40
                   ' = 80.
                   Assert.Equal("40", f.lblassval.Text)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Sale_edit_saves_a_line_of_an_item_without_unit_after_a_line_sold_with_its_equipment()
        SaleMasters()
        ' SALE PART has an empty Unit.
        host.Exec("if not exists (select * from MstItm where CdItem=9603) insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, Approve, ChkActInact, CurrStock, Data) values (9603, 'P1', 'SALE PART', '', '1', 0, 10, 'RM')")
        ' Removes the lines and bills of a previous run of invoice 9091, and below its equipment
        ' row -9091.
        host.Exec("delete from TrnSaleL where EntNo in (select EntNo from TrnSale where InvNo='9091')")
        host.Exec("delete from TrnSale where InvNo='9091'")
        host.Exec("delete from TrnEQP where EntNo=-9091")
        ' A sale head and a party of their own, whose balances are not set yet.
        host.Exec("if not exists (select * from MstLedger where CdLed=9505) insert into MstLedger (LedNmE, CdLed, Approve, AccTy, TableName, Deactive) values ('EDIT SALE ACCOUNT', 9505, '1', 'SB', 'Ledger', 'N'), ('EDIT CUSTOMER', 9506, '1', 'SD', 'Ledger', 'N')")
        ' The balances of head 9505 and party 9506 are cleared to NULL before the edit.
        host.Exec("update MstLedger set SaleBal=NULL, PurBal=NULL where CdLed in (9505, 9506)")
        ' Equipment document EQ 91, which the first line of the bill refers to through CdEqpNo
        ' -9091.
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, IsEditDel) values (-9091, 'EQ', 91, 'C')")
        host.Exec("insert into TrnSale (EntNo, InvNo, InvDT, PTyp, CCtyp, cbSalTyp, SALHead, CdLed, RegCol, NtWt, Ta15, OrderType, IsEditDel) values (-9091, '9091', @p0, 'T', 'R', 'RL', '9505', 9506, 10001, 10, 11, 'D', 'C')", Date.Today)
        ' One widget at 10 on the bill, linked to the equipment row.
        host.Exec("insert into TrnSaleL (EntNo, CdItem, Unit, ItQty, Rate, ItAmt, CdEqpNo) values (-9091, 9601, '10001', 1, 10, 10, -9091)")
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_SaleEntry)(main, main.SaleEntryToolStripMenuItem)
                   Answering(Sub() f.btnsearch.PerformClick(), "OK")
                   Answering(Sub() OpenFromSearch(f, "9091"), "OK")
                   ' Column 19 shows the line's equipment as series and document number joined by
                   ' a hyphen: EQ and 91 give EQ-91.
                   Assert.Equal("EQ-91", f.MSF.get_TextMatrix(1, 19))
                   ' A second line: an item whose master names no unit or company.
                   f.MSF.Row = 2
                   f.MSF.Col = 4
                   KeyPress(f.MSF.Controls(0), ChrW(13))
                   f.AtxtSet.TextBox1.Text = "SALE PART"
                   KeyPress(f.AtxtSet.TextBox1, ChrW(13))
                   ' The only message must be the update's success message.
                   said.AddRange(Answering(Sub() f.btnsave.PerformClick(), "OK"))
                   f.Close()
                   LogOff(main)
               End Sub)
        Assert.Equal({"Record Is Successfully Updated !!"}, said)
        ' The edit is saved under a new entry: both lines, and the equipment sold on it.
        Dim ent As Object = host.Scalar("select EntNo from TrnSale where InvNo='9091' and IsEditDel='C'")
        ' Both lines, the widget and the part, are on the new entry.
        Assert.Equal(2, CInt(host.Scalar("select count(*) from TrnSaleL where EntNo=@p0", ent)))
        ' The equipment row's CdSale points at the new entry.
        Assert.Equal(CLng(ent), CLng(host.Scalar("select CdSale from TrnEQP where EntNo=-9091")))
    End Sub

    <Fact>
    Public Sub Sale_report_summary_clears_the_region_columns_ticked_for_the_detail()
        ' Bill 9062 with RegCol 10001, inserted only if entry 9003032 is missing.
        host.Exec("if not exists (select * from TrnSale where EntNo=9003032) insert into TrnSale (EntNo, InvNo, InvDT, PTyp, CCtyp, cbSalTyp, RegCol, NtWt, Ta15, IsEditDel) values (9003032, '9062', @p0, 'T', 'R', 'RL', 10001, 10, 10, 'C')", Date.Today)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Salereport)(main, main.SaleReportToolStripMenuItem)
                   ' The summary box is cleared first so that a region column can be ticked for
                   ' the detail.
                   f.chksummary.Checked = False
                   ' IndexOf returns -1 when REGULAR is not among the items, and SetItemChecked
                   ' then throws, which fails the test.
                   f.Clb.SetItemChecked(f.Clb.Items.IndexOf("REGULAR"), True)
                   f.chksummary.Checked = True
                   ' Ticking the summary box leaves no item ticked.
                   Assert.Empty(f.Clb.CheckedItems)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
End Class
