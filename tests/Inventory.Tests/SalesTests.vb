Imports Inventory

''' <summary>Sale entry, payment/receipt and journal voucher, driven as a user does from the main menu.</summary>
<Collection("Inventory")>
Public Class SalesTests
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
    End Sub

    ''' <summary>The Sale commodity's tax set (VAT 5% of the assessable value in slot 1), a sale head, a party and two items.</summary>
    Sub SaleMasters()
        host.Exec("if not exists (select * from MstLedger where CdLed=9501) insert into MstLedger (LedNmE, CdLed, Approve, AccTy, TableName, Deactive) values ('SALE ACCOUNT', 9501, '1', 'SB', 'Ledger', 'N'), ('CUSTOMER ONE', 9502, '1', 'SD', 'Ledger', 'N')")
        host.Exec("if not exists (select * from MstItm where CdItem=9601) insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, Approve, ChkActInact, CurrStock, Data) values (9601, 'W1', 'SALE WIDGET', 'NOS', '1', 0, 50, 'RM'), (9602, 'G1', 'SALE GADGET', 'NOS', '1', 0, 20, 'RM')")
        host.Exec("if not exists (select * from MstComTax where EntNo=901) insert into MstComTax (EntNo, MstID, EffDt, comname) values (901, 10002, '2000-01-01', 'Sale')")
        host.Exec("if not exists (select * from MstTaxFeild where EntNo=901) insert into MstTaxFeild (EntNo, taxname, addless, Per, TString, SOrder, Display, DOrder, ReVCal) values (901, 'VAT', '+', 5, 'Ass*5/100', 1, 1, 1, 0)")
        host.Exec("if not exists (select * from MstTaxFeildM where EntNo=1) insert into MstTaxFeildM (EntNo, TaxName1, Taxper1) values (1, 'VAT', 'VAT')")
    End Sub

    <Fact>
    Public Sub Sale_entry_saves_a_bill_with_its_lines_posts_the_ledger_and_opens_it_again()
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
                   Assert.Equal({"'NO SUCH ITEM' is not in the list."}, Messages(Sub() KeyPress(f.AtxtSet.TextBox1, ChrW(13))))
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
                   Dim bill As String = f.txtbillno.Text
                   Assert.Equal({"Record Is Successfully Inserted !!"}, Messages(Sub() f.btnsave.PerformClick()))
                   ' Search lists the bills; a double click on one opens it again.
                   f.btnsearch.PerformClick()
                   Dim row = f.DGV.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(4).Value) = bill)
                   f.DGV.ClearSelection()
                   row.Selected = True
                   Raise(f.DGV, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                   Assert.Equal("SALE WIDGET", f.MSF.get_TextMatrix(1, 4))
                   Assert.Equal("SALE GADGET", f.MSF.get_TextMatrix(2, 4))
                   Assert.Equal("CUSTOMER ONE", f.GridtxtPartyNm.TextBox1.Text)
                   f.Close()
                   LogOff(main)
               End Sub)
        Dim ent As Object = host.Scalar("select EntNo from TrnSale where PartyNm='CUSTOMER ONE'")
        Assert.Equal(37.0, CDbl(host.Scalar("select Ta15 from TrnSale where EntNo=@p0", ent)))
        Assert.Equal(5.0, CDbl(host.Scalar("select sum(ItQty) from TrnSaleL where EntNo=@p0", ent)))
        ' The party is debited and the sale head credited with the net amount; the head's sale balance grows by it.
        Assert.Equal(37.0, CDbl(host.Scalar("select sum(DrAmt) from TrnLedger where EntNo=@p0 and CdAcc=9502", ent)))
        Assert.Equal(37.0, CDbl(host.Scalar("select sum(CrAmt) from TrnLedger where EntNo=@p0 and CdAcc=9501", ent)))
        Assert.Equal(37.0, CDbl(host.Scalar("select SaleBal from MstLedger where CdLed=9501")))
    End Sub
    <Fact>
    Public Sub Payment_posts_the_voucher_to_the_ledger_of_the_party_and_the_cash_book()
        host.Exec("if not exists (select * from MstGrp where CdGrp=9701) insert into MstGrp (GrpNmE, CdGrp, AccTyp) values ('CASH BOOK', 9701, 'A')")
        host.Exec("if not exists (select * from MstLedger where CdLed=9711) insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('MAIN CASH', 9711, 9701, '1', 'CB', 'Ledger', 'N'), ('PAY PARTY', 9712, 0, '1', 'SC', 'Ledger', 'N')")
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_PaymentReceipt)(main, main.PaymentReceiptToolStripMenuItem)
                   f.cmbpaycashbank.SelectedItem = "Cash"
                   f.cmbpaydetail.SelectedItem = "MAIN CASH"
                   f.gridpaypartynm.TextBox1.Text = "PAY PARTY"
                   said.AddRange(Answering(Sub() KeyPress(f.gridpaypartynm.TextBox1, ChrW(13)), "OK"))
                   f.mktpaydate.Text = Date.Today.ToString("dd/MM/yyyy")
                   f.txtpayvoucher.Text = "7"
                   f.txtpayamt.Text = ""
                   said.Add("--empty amount")
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick(), "OK"))
                   f.txtpayamt.Text = "100"
                   said.Add("--save")
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick(), "Yes", "OK"))
                   f.Close()
                   LogOff(main)
               End Sub)
        Assert.Equal("", String.Join(" | ", said) & " / " & CStr(host.Scalar("select count(*) from TrnPayRec")) & " / " & CStr(host.Scalar("select count(*) from TrnLedger where CdAcc in (9711, 9712)")))
    End Sub
End Class
