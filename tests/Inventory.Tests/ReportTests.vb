' Drives report screens from the main menu against the shared test database and checks the HTML or
' Excel files they write. Each test seeds ledger, item or transaction rows with host.Exec. Inside
' Ui.Run it logs in, opens the report with Open, sets its choices and clicks print or show, then
' closes the preview and the screen and logs off; the output file is read afterwards. Clicks go
' through Answering, and where a test collects its returned strings it requires none. One test
' calls KS002.Class1.NumToText directly, and one checks the rights a plain user needs to print the
' trial balance.
Imports System.IO
Imports Inventory

''' <summary>Reports opened from the main menu: they fill their work tables and write their output through KS002.</summary>
<Collection("Inventory")>
Public Class ReportTests
    ''' <summary>
    ''' Fixture of the "Inventory" collection, injected through the constructor; xUnit runs the test
    ''' classes of one collection one at a time, so their rows in the common database are not
    ''' written concurrently.
    ''' </summary>
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub Account_ledger_summary_lists_each_account_with_its_debits_credits_and_closing_balance()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('LEDGER RPT PARTY', 9801, 0, '1', 'SD', 'Ledger', 'N')")
        ' Party 9801 has no earlier postings: a sale of 250 on the debit side and a receipt of 75
        ' on the credit side, both today, give opening 0.00, debits 250.00, credits 75.00 and a
        ' closing 250 - 75 = 175.00 on the debit side.
        host.Exec("insert into TrnLedger (CdAcc, DrAmt, CrAmt, EntNo, Etyp, LedDt, Data) values (9801, 250, 0, 1, 'Sal', @p0, 'SAL'), (9801, 0, 75, 2, 'Rec', @p0, 'REC')", Date.Today)
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_AccountReport)(main, main.AccountLedgerToolStripMenuItem)
                   ' rbdtnsummary picks the summary layout and "WIN" the HTML output that the
                   ' preview shows; the trial balance test switches the same combo to "EXCEL".
                   f.rbdtnsummary.Checked = True
                   f.ComboBox1.Text = "WIN"
                   ' Every string Answering returns from the print, and later from closing the
                   ' screen, goes into said, which must still be empty after Ui.Run.
                   said.AddRange(Answering(Sub() f.btnprint1.PerformClick(), "OK"))
                   ' The report's preview opens on the file.
                   Assert.True(Global.My.MyProject.Forms.FrmBrowser.Visible)
                   Global.My.MyProject.Forms.FrmBrowser.Close()
                   said.AddRange(Answering(Sub() f.Close(), "OK"))
                   LogOff(main)
               End Sub)
        Assert.Empty(said)
        Dim html As String = File.ReadAllText(Path.Combine(host.AppDir, "C:\temp1\3.html"))
        ' The opening and closing cells carry leading spaces before 0.00 and 175.00Dr, and the
        ' assertion matches them exactly.
        Assert.Contains("<tr><td>LEDGER RPT PARTY</td><td class=""r"">           0.00</td><td class=""r"">250.00</td><td class=""r"">75.00</td><td class=""r"">         175.00Dr</td></tr>", html)
    End Sub
    <Fact>
    Public Sub Trial_balance_puts_each_account_on_its_debit_or_credit_side()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('TB CASH', 9811, 0, '1', 'CB', 'Ledger', 'N'), ('TB CAPITAL', 9812, 0, '1', 'CA', 'Ledger', 'N')")
        ' Journal 3 moves 500 from capital 9812 to cash 9811, and payment 4 takes 40 out of cash:
        ' cash ends at 500 - 40 = 460 on the debit side and capital at 500 on the credit side.
        host.Exec("insert into TrnLedger (CdAcc, CdRef, DrAmt, CrAmt, EntNo, Etyp, LedDt, Data) values (9811, 9812, 500, 0, 3, 'JV', @p0, 'JV'), (9812, 9811, 0, 500, 3, 'JV', @p0, 'JV'), (9811, 0, 0, 40, 4, 'Pay', @p0, 'PAY')", Date.Today)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_TrialBalance)(main, main.TrialBalanceToolStripMenuItem)
                   ' The screen opens with "WIN" already chosen, so the first print writes HTML
                   ' without the combo being set.
                   Assert.Equal("WIN", f.ComboBox1.Text)
                   Answering(Sub() f.btnprint1.PerformClick(), "OK")
                   Assert.True(Global.My.MyProject.Forms.FrmBrowser.Visible)
                   Global.My.MyProject.Forms.FrmBrowser.Close()
                   ' The same report as an Excel workbook.
                   f.ComboBox1.Text = "EXCEL"
                   ' The Excel print is answered like the HTML one; its workbook is opened only
                   ' after Ui.Run has returned.
                   Answering(Sub() f.btnprint1.PerformClick(), "OK")
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Opens the written workbook through Excel interop, so this test needs Excel installed
        ' where it runs.
        Dim book = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(Path.Combine(host.AppDir, "C:\temp1\5.xls"))
        Dim sheet = CType(book.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)
        ' Takes the first of rows 1 to 60 whose first column reads "TB CASH"; First throws if the
        ' account is not in those rows, which fails the test. Column 2 of that row must hold its
        ' debit of 460.
        Dim cashRow = Enumerable.Range(1, 60).First(Function(r) CStr(sheet.Cells(r, 1).Value) = "TB CASH")
        Assert.Equal(460.0, CDbl(sheet.Cells(cashRow, 2).Value))
        book.Close()
        ' 3.html is the WIN print: its title line is checked and then one row per account, debit
        ' first and credit second.
        Dim html As String = File.ReadAllText(Path.Combine(host.AppDir, "C:\temp1\3.html"))
        Assert.Contains("<div style=""text-align:center;"">Trial Balance</div>", html)
        ' Capital shows 0.00 debit and 500.00 credit, and cash shows 460.00 debit and 0.00 credit;
        ' the payment of 40 is netted into cash instead of being shown as a credit of its own.
        Assert.Contains("<tr><td>TB CAPITAL</td><td class=""r"">0.00</td><td class=""r"">500.00</td></tr>", html)
        Assert.Contains("<tr><td>TB CASH</td><td class=""r"">460.00</td><td class=""r"">0.00</td></tr>", html)
    End Sub

    <Fact>
    Public Sub Amounts_in_words_count_crores_lakhs_and_thousands_and_end_with_paise()
        Dim ks As New KS002.Class1
        ' Indian grouping: 10203405.50 splits into 1 crore (10,000,000), 2 lakh (200,000), 3
        ' thousand, 4 hundred and 5, and the 50 after the point is read as paise.
        Assert.Equal("Rupees One Crore Two Lakh Three Thousand Four Hundred Five and Paise Fifty Only", ks.NumToText("10203405.50"))
        ' NumToText takes a number here and a string above. 99019 has no fraction, so no "and
        ' Paise" part is written, and 99,019 reads as 99 thousand and 19.
        Assert.Equal("Rupees Ninety Nine Thousand Nineteen Only", ks.NumToText(99019))
        ' With no rupees the whole part is still written as Zero, and .07 becomes Paise Seven.
        Assert.Equal("Rupees Zero and Paise Seven Only", ks.NumToText("0.07"))
    End Sub
    <Fact>
    Public Sub Purchase_report_for_a_supplier_lists_its_bills_and_their_lines()
        host.Exec("insert into MstLedger (LedNmE, CdLed, Approve, AccTy, TableName, Deactive) values ('PURCHASE ACCOUNT', 9821, '1', 'PB', 'Ledger', 'N'), ('REPORT SUPPLIER', 9822, '1', 'SC', 'Ledger', 'N')")
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, Approve, ChkActInact, Data) values (9631, 'B1', 'PUR BOLT', 'NOS', '1', 0, 'RM'), (9632, 'N1', 'PUR NUT', 'NOS', '1', 0, 'RM')")
        ' Bill 9077 of supplier 9822 under purchase head '9821': NtWt and the net Ta15 are both
        ' 130, the sum of its two lines below, 10 x 4 = 40 and 30 x 3 = 90.
        host.Exec("insert into TrnPur (EntNo, InvNo, InvDT, PTyp, CCtyp, PurHead, CdLed, PartyNm, RegCol, NtWt, Ta15, IsEditDel) values (1000961, '9077', @p0, 'T', 'R', '9821', 9822, 'REPORT SUPPLIER', 10001, 130, 130, 'C')", Date.Today)
        host.Exec("insert into TrnPurL (EntNo, CdItem, ItQty, Rate, ItAmt) values (1000961, 9631, 10, 4, 40), (1000961, 9632, 30, 3, 90)")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Purchasereport)(main, main.PurchaseReportToolStripMenuItem)
                   ' Ticking chkpartynm and typing the supplier's name limits the report to that
                   ' party; btnshow must return no strings.
                   f.chkpartynm.Checked = True
                   f.gridpartynm.TextBox1.Text = "REPORT SUPPLIER"
                   Assert.Empty(Answering(Sub() f.btnshow.PerformClick(), "OK"))
                   Assert.True(Global.My.MyProject.Forms.FrmBrowser.Visible)
                   Global.My.MyProject.Forms.FrmBrowser.Close()
                   f.Close()
                   LogOff(main)
               End Sub)
        Dim html As String = File.ReadAllText(Path.Combine(host.AppDir, "C:\temp1\2.html"))
        ' The bill's first line carries bill number, date as dd-MM-yyyy, party, item, a quantity
        ' to three places, rate, line amount and the bill's net 130.00; the second line is checked
        ' from its item cell on.
        Assert.Contains("<tr><td class=""r"">9077</td><td class=""r"">" & Date.Today.ToString("dd-MM-yyyy") & "</td><td>REPORT SUPPLIER</td><td>PUR BOLT</td><td class=""r"">10.000</td><td class=""r"">4.00</td><td class=""r"">40.00</td><td class=""r"">130.00</td></tr>", html)
        Assert.Contains("<td>PUR NUT</td><td class=""r"">30.000</td><td class=""r"">3.00</td><td class=""r"">90.00</td>", html)
        ' Totals row: quantity 10 + 30 = 40.000, an empty rate cell, amount 40 + 90 = 130.00, and
        ' the net 130.00 counted once.
        Assert.Contains("<td class=""r""><b>40.000</b></td><td class=""r""><b></b></td><td class=""r""><b>130.00</b></td><td class=""r""><b>130.00</b></td></tr>", html)
    End Sub
    <Fact>
    Public Sub Item_stock_report_adds_the_periods_purchases_to_the_opening_stock()
        ' ItGrCd, PurchaseUnit and LocNm all point at code 10001; the expected row shows MAIN
        ' STORE in the location column for it.
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, Approve, ChkActInact, Data, ItGrCd, PurchaseUnit, LocNm) values (9641, 'S1', 'STOCK SPANNER', 'NOS', '1', 0, 'ITM', 10001, 10001, 10001)")
        ' The purchase uses the head '9821' and supplier 9822 codes that the purchase report test
        ' inserts, and buys 10 spanners at 6.
        host.Exec("insert into TrnPur (EntNo, InvNo, InvDT, PTyp, PurHead, CdLed, PartyNm, Ta15, IsEditDel) values (1000971, '9078', @p0, 'T', '9821', 9822, 'REPORT SUPPLIER', 60, 'C')", Date.Today)
        host.Exec("insert into TrnPurL (EntNo, CdItem, ItQty, Rate, ItAmt) values (1000971, 9641, 10, 6, 60)")
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_AccItemStockReport)(main, main.ItemStockReportToolStripMenuItem)
                   ' chkitemwise together with the item's name limits the stock report to STOCK
                   ' SPANNER.
                   f.chkitemwise.Checked = True
                   f.gridtxtitemnm.TextBox1.Text = "STOCK SPANNER"
                   said.AddRange(Answering(Sub() f.btnprint1.PerformClick(), "OK"))
                   f.Close()
                   LogOff(main)
               End Sub)
        Assert.Empty(said)
        ' Nothing before the period, 10 bought in it, none used in manufacture: 10 in stock.
        Assert.Contains("<tr><td>S1</td><td>STOCK SPANNER</td><td>MAIN STORE</td><td>NOS</td><td class=""r"">0.00</td><td class=""r"">10.00</td><td class=""r"">0.00</td><td class=""r"">10.00</td></tr>", File.ReadAllText(Path.Combine(host.AppDir, "C:\temp1\2.html")))
    End Sub
    <Fact>
    Public Sub Purchase_report_summary_choices_clear_the_ticked_register_columns()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Purchasereport)(main, main.PurchaseReportToolStripMenuItem)
                   ' Adds and ticks a register column so that each summary choice has a ticked
                   ' item to clear; it is ticked again before the month summary is chosen.
                   f.Clb.Items.Add("REGISTER COLUMN")
                   f.Clb.SetItemChecked(f.Clb.Items.Count - 1, True)
                   f.chksummary.Checked = True
                   Assert.Empty(f.Clb.CheckedItems)
                   f.Clb.SetItemChecked(f.Clb.Items.Count - 1, True)
                   f.rdbtnmonthsumm.Checked = True
                   Assert.Empty(f.Clb.CheckedItems)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Trial_balance_of_many_groups_lists_the_last_ledger_and_leaves_another_users_lines()
        ' Thirty debit ledgers, each in a group of its own at the end of the group order: a header, a line and a subtotal each.
        For n = 1 To 30
            ' Order1 99 puts each of these groups after the others. The two-digit n keeps the
            ' names 01 to 30 in the same order as text and as numbers, so ZZ LEDGER 30 comes last.
            ' Group codes run 9301-9330 and ledger codes 9401-9430, each ledger with a debit of
            ' 10.
            host.Exec("insert into MstGrp (AccTyp, GrpNmE, CdGrp, Order1) values ('BL', @p0, @p1, 99)", "ZZ GROUP " & n.ToString("00"), 9300 + n)
            host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values (@p0, @p1, @p2, '1', 'SD', 'Ledger', 'N')", "ZZ LEDGER " & n.ToString("00"), 9400 + n, 9300 + n)
            host.Exec("insert into TrnLedger (CdAcc, DrAmt, CrAmt, EntNo, Etyp, LedDt, Data) values (@p0, 10, 0, 5, 'JV', @p1, 'JV')", 9400 + n, Date.Today)
        Next
        Dim html As String = Nothing
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim f = Open(Of Frm_TrialBalance)(main, main.TrialBalanceToolStripMenuItem)
                       ' Another user's report lines in the shared work table.
                       host.Exec("insert into tempdb.dbo.Rpt_TredingAc (autono, drlednm, userhost) values (2, 'OTHER LINE', 'OTHERPC'), (3, 'OTHER LINE', 'OTHERPC'), (500, 'OTHER LINE', 'OTHERPC')")
                       f.RBTrial.Checked = True
                       f.ComboBox1.Text = "WIN"
                       ' The old 5.html is removed first, so the ReadAllText below succeeds only
                       ' on a file this print wrote.
                       If File.Exists("C:\temp1\5.html") Then File.Delete("C:\temp1\5.html")
                       Answering(Sub() f.btnprint1.PerformClick(), "OK")
                       ' Closes every open preview, iterating over a ToList copy because closing a
                       ' form changes Application.OpenForms during the loop.
                       For Each br In Application.OpenForms.OfType(Of FrmBrowser)().ToList() : br.Close() : Next
                       f.Close()
                       ' html is captured by the lambda and checked after Ui.Run returns.
                       html = File.ReadAllText("C:\temp1\5.html")
                       LogOff(main)
                   End Sub)
            Assert.Contains("ZZ LEDGER 30", html)
            ' All three OTHERPC lines, with autono 2, 3 and 500, must still be there after this
            ' user's report has run.
            Assert.Equal(3, CInt(host.Scalar("select count(*) from tempdb.dbo.Rpt_TredingAc where userhost = 'OTHERPC' and drlednm = 'OTHER LINE'")))
        Finally
            ' Runs even when an assertion fails, removing the other user's lines and the 30
            ' groups, ledgers and postings by their code ranges.
            host.Exec("delete from tempdb.dbo.Rpt_TredingAc where userhost = 'OTHERPC'")
            host.Exec("delete from TrnLedger where CdAcc between 9401 and 9430; delete from MstLedger where CdLed between 9401 and 9430; delete from MstGrp where CdGrp between 9301 and 9330")
        End Try
    End Sub
    <Fact>
    Public Sub Trial_balance_print_is_open_to_a_user_with_the_printing_right_alone()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim a = OpenScreen(Of Frm_AddUser)(main, main.AddNewUserToolStripMenuItem)
                   a.btnnew1.PerformClick()
                   a.txtusernm.Text = "tbprinter"
                   a.cmbusertype.Text = "User"
                   a.txtpassword.Text = "t1"
                   a.txtconfirm.Text = "t1"
                   ' The insert message is matched with Contains, so other strings returned by the
                   ' save are allowed alongside it.
                   Assert.Contains("Record Is Successfully Inserted !! ", Answering(Sub() a.btnsave1.PerformClick()))
                   CloseScreen(a)
                   ' The trial balance may be shown and printed, not added to or edited.
                   host.Exec("insert into URights (CmpID, UserID, YearId, BranchID, MenuID, Fshow, UAdd, UModify, UDelete, UView, Uprinting) values (1, @p0, 1, '1', @p1, 1, 0, 0, 0, 0, 1)",
                             CInt(host.Scalar("select CdUser from MstAddUser where UserNm='tbprinter'")), CInt(main.TrialBalanceToolStripMenuItem.Tag))
                   ' The rights row above uses the new user's code, and the menu item's Tag as
                   ' MenuID: show and print are granted, add, modify, delete and view are not. The
                   ' admin then logs off so that the new user can log in.
                   LogOff(main)
                   main = AdminTests.LogInAs("tbprinter", "t1")
                   Dim f = Open(Of Frm_TrialBalance)(main, main.TrialBalanceToolStripMenuItem)
                   ' For this rights row the screen's right label reads "FP" and the print button
                   ' stays enabled.
                   Assert.Equal("FP", f.LblRight.Text)
                   Assert.True(f.btnprint1.Enabled)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
End Class
