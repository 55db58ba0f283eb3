' Drives the payment tab of Frm_PaymentReceipt through the running application after seeding
' ledger masters and payment rows straight into the database through host. Each test follows the
' same order. It logs in, opens the form from its menu item and sets controls or presses keys and
' buttons as a user would. It then asserts on the form's lists, enabled state and shown messages,
' closes the form and logs off. The Collection attribute groups these tests with the others that
' share the Inventory host and its database.
Imports Inventory

''' <summary>Frm_PaymentReceipt's payment tab: the events the payment entry rests on.</summary>
<Collection("Inventory")>
Public Class PaymentTests
    ''' <summary>
    ''' Shared database access for the collection, used here to seed rows with Exec before the form
    ''' is opened.
    ''' </summary>
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub Cash_or_bank_lists_its_books_and_the_party_must_be_given()
        ' The group is inserted only when no group of that name exists, so reruns against the same
        ' database add no second CASH BOOK, and the code 9201 is used only the first time.
        host.Exec("IF NOT EXISTS (select 1 from MstGrp where GrpNmE='CASH BOOK') INSERT INTO MstGrp (CdGrp, GrpNmE, AccTyp) VALUES (9201, 'CASH BOOK', 'AS')")
        host.Exec("IF NOT EXISTS (select 1 from MstGrp where GrpNmE='BANK BOOK') INSERT INTO MstGrp (CdGrp, GrpNmE, AccTyp) VALUES (9202, 'BANK BOOK', 'AS')")
        ' The ledger takes the CdGrp of whichever CASH BOOK row exists by name, so it joins the
        ' right group even when that group was made earlier with another code.
        host.Exec("INSERT INTO MstLedger (LedNmE, CdLed, CdGrp, Approve, TableName, Deactive) SELECT 'CASH IN HAND', 9211, CdGrp, '1', 'Ledger', 'N' FROM MstGrp WHERE GrpNmE='CASH BOOK'")
        host.Exec("INSERT INTO MstLedger (LedNmE, CdLed, CdGrp, Approve, TableName, Deactive) SELECT 'CITY BANK', 9212, CdGrp, '1', 'Ledger', 'N' FROM MstGrp WHERE GrpNmE='BANK BOOK'")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_PaymentReceipt)(main, main.PaymentReceiptToolStripMenuItem)
                   ' A function rather than a list, so each call reads cmbpaydetail's items afresh
                   ' after the cash or bank choice has refilled it; items are cast to strings to
                   ' compare with the expected arrays.
                   Dim books = Function() f.cmbpaydetail.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToList()
                   ' Choosing Bank must leave only the BANK BOOK ledger in the detail list and
                   ' enable the cheque box.
                   f.cmbpaycashbank.SelectedItem = "Bank"
                   Assert.Equal({"CITY BANK"}, books())
                   Assert.True(f.txtpaycheque.Enabled)
                   f.cmbpaycashbank.SelectedItem = "Cash"
                   Assert.Equal({"CASH IN HAND"}, books())
                   ' After the switch, the cash ledger is not only listed but also shown as the
                   ' chosen entry.
                   Assert.Equal("CASH IN HAND", f.cmbpaydetail.Text)
                   ' A cash payment has no cheque number.
                   Assert.False(f.txtpaycheque.Enabled)
                   f.gridpaypartynm.TextBox1.Text = ""
                   ' An empty party name confirmed with Enter (ChrW(13)) must give exactly this
                   ' one prompt, trailing space included.
                   Assert.Equal({"Enter Party Name "}, Messages(Sub() KeyPress(f.gridpaypartynm.TextBox1, ChrW(13))))
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Search_by_party_on_the_payment_tab_lists_only_its_payments()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('SEARCH PARTY', 9716, 0, '1', 'SC', 'Ledger', 'N')")
        ' A payment (Etyp 'Pay', 300) and a receipt (Etyp 'Rec', 400) for the same party 9716,
        ' both dated today, so the search result shows which kind it keeps.
        host.Exec("insert into TrnPayRec (EntNo, Etyp, VouNo, CdAcc, CdPty, Amt, TrnDt, RecTyp, CheNo, IsEditDel) values (1000991, 'Pay', 41, 9211, 9716, 300, @p0, 'Cash', 'Cash', 'C'), (1000992, 'Rec', 42, 9211, 9716, 400, @p0, 'Cash', 'Cash', 'C')", Date.Today)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_PaymentReceipt)(main, main.PaymentReceiptToolStripMenuItem)
                   ' Any dialog the search button raises is collected by Messages and not checked;
                   ' only the result grid below matters.
                   Messages(Sub() f.btnsearch1.PerformClick())
                   f.chksearchpartynm.Checked = True
                   f.gridsearchpartynm.TextBox1.Text = "SEARCH PARTY"
                   f.btnfind1.PerformClick()
                   ' The party's receipt is left out of the payment search.
                   Dim amounts = f.dgvsearch.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CStr(r.Cells(1).Value) = "SEARCH PARTY").Select(Function(r) CDbl(r.Cells(5).Value)).ToList()
                   ' Column 1 of dgvsearch holds the party and column 5 the amount, so a search
                   ' that kept receipts would give {300, 400} here.
                   Assert.Equal({300.0}, amounts)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
End Class
