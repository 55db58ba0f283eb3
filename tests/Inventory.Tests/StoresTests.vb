' Drives the program's stores screens (issue, issue return, stock recalculation, gate passes and
' manufacturing equipment entry) through their forms inside Ui.Run, and then checks the stored
' rows with host.Scalar. The constructor seeds the shared items, employee, taxes and parties. Most
' tests build their stock with Entries.Received, the whole indent-to-inspection chain, and then
' Entries.Issue. Others insert rows straight into the tables under entry numbers of their own and
' delete them afterwards. All tests share one database, so counts are taken as baselines, the
' latest entry is found by max(EntNo), and values read inside Ui.Run are kept in locals and
' asserted once it returns.
Imports Inventory

''' <summary>The stores work: issue, issue return and the stock recalculation.</summary>
<Collection("Inventory")>
Public Class StoresTests
    ''' <summary>
    ''' The fixture of the "Inventory" collection. xUnit supplies it through the constructor, and it
    ''' is the only way the tests read and write the database directly.
    ''' </summary>
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
        ' Runs for every test instance. Stores.Items returns at once when item 501 exists, so the
        ' employee, taxes, cost head and ledgers are inserted only together with the items, on the
        ' first run against an empty database.
        Stores.Items(host)
    End Sub

    <Fact>
    Public Sub Issue_takes_the_passed_stock_first_in_first_out()
        ' Captured inside Ui.Run and compared after it, so that the assertions run outside the UI
        ' run.
        Dim stock As Double
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Received(main)
                   ' Read after the receipt chain but before the issue, so the expected fall is
                   ' exactly the 3 that Entries.Issue takes, whatever stock earlier tests left on
                   ' item 501.
                   stock = CDbl(host.Scalar("select UnitStock from MstItm where CdItem = 501"))
                   Entries.Issue(main)
                   LogOff(main)
               End Sub)
        ' The issue just saved is taken to be the highest TrnIssue entry. This holds while no
        ' other test inserts into TrnIssue at the same time.
        Dim issue As String = "(select max(EntNo) from TrnIssue)"
        ' Summed over the sub-issue lines, so the check holds whether the 3 came from one lot or
        ' was split across several.
        Assert.Equal(3.0, CDbl(host.Scalar("select sum(Issue) from TrnSubIssueL where EntNo = " & issue)))
        Assert.Equal(stock - 3, CDbl(host.Scalar("select UnitStock from MstItm where CdItem = 501")))
        ' The lot it drew from is the oldest MIN line of the item with stock left.
        Assert.Equal(CLng(host.Scalar("select min(EntNo) from TrnMINL where CdItem = 501 and ApprovedQty > 0")), CLng(host.Scalar("select min(MinNo) from TrnSubIssueL where EntNo = " & issue)))
    End Sub
    <Fact>
    Public Sub Issue_return_gives_back_to_the_lot_no_more_than_was_issued()
        ' Earlier tests may already have returned quantities to lots. The total is taken as a
        ' baseline, and isnull makes an empty table count as 0.
        Dim returned As Double = CDbl(host.Scalar("select isnull(sum(IssRQty), 0) from TrnMINL"))
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Received(main)
                   Dim issueNo As String = Entries.Issue(main)
                   Dim f = Open(Of Frm_IssueReturn)(main, main.IssueReturnToolStripMenuItem1)
                   ' Entries.Issue returns only the number. The issue-number field takes series
                   ' and number joined by a dash, and the issue is in series A.
                   f.gridtxtissueno.TextBox1.Text = "A-" & issueNo
                   KeyPress(f.gridtxtissueno.TextBox1, ChrW(13))
                   ' More than was issued is refused as it is typed.
                   f.MSF1.Row = 1 : f.MSF1.Col = 12
                   ' Setting the text alone, without Enter, is enough to bring the refusal. The
                   ' issue was for 3, so 4 is over it by one.
                   Assert.Equal({"You Can't Enter More Than Issue Qty"}, Answering(Sub() f.txtmsf1.Text = "4"))
                   ' The same return-quantity cell is chosen again before the accepted 2 is typed
                   ' and confirmed with Enter.
                   f.MSF1.Row = 1 : f.MSF1.Col = 12
                   f.txtmsf1.Text = "2"
                   KeyPress(f.txtmsf1, ChrW(13))
                   f.txtslipno.Text = "R1"
                   f.gridtxtissreturnby.TextBox1.Text = "RAM"
                   KeyPress(f.gridtxtissreturnby.TextBox1, ChrW(13))
                   f.gridtxtissreturnto.TextBox1.Text = "RAM"
                   KeyPress(f.gridtxtissreturnto.TextBox1, ChrW(13))
                   Assert.Contains("Data Is Inserted Sucessfully", Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' The latest return's lines must hold only the 2 that was accepted, not the refused 4.
        Assert.Equal(2.0, CDbl(host.Scalar("select sum(RetQty) from TrnReturnL where EntNo = (select max(EntNo) from TrnReturn)")))
        ' The returned 2 is also credited to the MIN lots in IssRQty. Measured against the
        ' baseline, the increase must be exactly 2.
        Assert.Equal(returned + 2, CDbl(host.Scalar("select sum(IssRQty) from TrnMINL")))
    End Sub

    <Fact>
    Public Sub Issue_return_saved_without_a_date_asks_for_the_date()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_IssueReturn)(main, main.IssueReturnToolStripMenuItem1)
                   f.txtslipno.Text = "R1"
                   f.gridtxtissueno.TextBox1.Text = "A-1"
                   ' The slip and issue number are filled in and only the date is blanked. Exactly
                   ' one message is expected, so the save stops at the date.
                   f.mktissuedt.Text = ""
                   Assert.Equal({"Please Enter The Issue Return Date"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Stock_recalculation_rebuilds_item_stock_and_receipt_rates()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Received(main)
                   Entries.Issue(main)
                   ' Item 501's stock is corrupted on purpose, so the final check proves that the
                   ' recalculation rebuilt it and did not leave the stored value.
                   host.Exec("update MstItm set UnitStock = 99 where CdItem = 501")
                   Dim f = Open(Of Frm_StockProcedure)(main, main.StockCalculationToolStripMenuItem)
                   ' The issues of one item are laid out on its receipts again, first in first out.
                   f.Gridtxtitemno.TextBox1.Text = "NUT M8"
                   ' The item is chosen by name and processed on its own. Exactly one completion
                   ' message is expected.
                   Assert.Equal({"Process done Sucessfully."}, Answering(Sub() f.btnProceed.PerformClick()))
                   ' The option is set before the two buttons, which are pressed in order: first
                   ' the calculation, then the update. Each must report exactly one message.
                   f.RadioButton2.Checked = True
                   Assert.Equal({"Stock Calculation Successfully Done !!"}, Answering(Sub() f.Button4.PerformClick()))
                   Assert.Equal({"Data Is Successfully Updated !!"}, Answering(Sub() f.Button3.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Passed receipts, less what was issued, plus what came back.
        Dim expected As Double = CDbl(host.Scalar("select sum(ApprovedQty) from TrnMINL where CdItem = 501 and IsEditDel = 'C'")) -
                                 CDbl(host.Scalar("select sum(Issue) from TrnSubIssueL where CdItem = 501")) +
                                 CDbl(host.Scalar("select isnull(sum(RetQty), 0) from TrnReturnL where CdItem = 501"))
        ' In a fresh database the chain gives 4 passed, less the 3 issued, plus 0 returned, which
        ' is 1. Because other tests add rows, the expected figure is derived from the tables and
        ' not written as a constant.
        Assert.Equal(expected, CDbl(host.Scalar("select UnitStock from MstItm where CdItem = 501")))
        ' A receipt without a GRN is valued at its own rate.
        Assert.Equal(0, CInt(host.Scalar("select count(*) from TrnMINL where NewRate <> Rate")))
    End Sub
    <Fact>
    Public Sub Stock_recalculation_leaves_an_item_with_a_fractional_return_alone()
        ' WASHER M8: one passed receipt of 5 of which 0.25 came back on an issue return.
        Dim clean As String = "delete from TrnReturn where EntNo = -1000801; delete from TrnReturnL where EntNo = -1000801; delete from TrnMINL where EntNo = -1000801; delete from MstItm where CdItem = 503"
        ' Clears any leftovers of an interrupted earlier run before the washer item and its rows
        ' are inserted again.
        host.Exec(clean)
        ' Item 503 is written straight into the master with both stock columns at 5.25 and a rate
        ' of 1.
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve, ItGrCd, LocNm, Rate, MaxQty, CurrStock, UnitStock, PurUnitStock, Pcs) values " &
                  "(503, 'I503', 'WASHER M8', 'NOS', 10001, 10001, 10001, 'ITM', 0, '1', 10001, 10001, 1, 0, 0, 5.25, 5.25, 1)")
        ' One passed, opening MIN line of 5, from which 0.25 was issued and 0.25 has come back.
        ' The fractional IssRQty is what the recalculation must not touch.
        host.Exec("insert into TrnMINL (EntNo, CdItem, RecdQty, ApprovedQty, AppUnitQty, IssueUnitQty, IssRQty, Rate, NewRate, IsEditDel, Data) values (-1000801, 503, 5, 5, 5, 0.25, 0.25, 1, 1, 'C', 'OPN')")
        host.Exec("insert into TrnReturn (EntNo, IsEditDel) values (-1000801, 'C')")
        ' The matching issue-return line, so that the item has a return entry.
        host.Exec("insert into TrnReturnL (EntNo, CdItem, RetQty) values (-1000801, 503, 0.25)")
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_StockProcedure)(main, main.StockCalculationToolStripMenuItem)
                   f.Gridtxtitemno.TextBox1.Text = "WASHER M8"
                   ' The messages that the processing of this one item produces.
                   said = Answering(Sub() f.btnProceed.PerformClick())
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Read before the cleanup on the next line deletes the row. The cleanup runs ahead of the
        ' assertions, so a failed assertion leaves no washer rows behind.
        Dim kept As Double = CDbl(host.Scalar("select IssRQty from TrnMINL where EntNo = -1000801"))
        host.Exec(clean)
        ' The item is refused with this single message and nothing else.
        Assert.Equal({"Item Has Issue Return Entry"}, said)
        Assert.Equal(0.25, kept)
    End Sub
    <Fact>
    Public Sub Issue_search_lists_the_issue_just_saved()
        Dim listed As New List(Of String)
        Dim no As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Received(main)
                   no = Entries.Issue(main)
                   Dim f = Open(Of Frm_Issue)(main, main.IssueToolStripMenuItem1)
                   ' The search opens on the dates of the current period.
                   f.btnsearch1.PerformClick()
                   ' Takes the first cell of every grid row, which holds the issue's number.
                   listed.AddRange(f.DGV.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' The listed cell ends in two spaces and the issue number. Rows whose cell is empty give
        ' Nothing and are skipped.
        Assert.Contains(listed, Function(x) x IsNot Nothing AndAlso x.EndsWith("  " & no))
    End Sub
    <Fact>
    Public Sub Issue_cleared_keeps_save_off_for_a_user_without_the_add_right()
        ' The clerk may open the issue screen only: no add, edit or delete.
        AdminTests.AsClerk(host, 9611, 209, False,
                           Sub(main)
                               Dim f = Open(Of Frm_Issue)(main, main.IssueToolStripMenuItem1)
                               ' Without the add right, save starts disabled.
                               Assert.False(f.btnsave1.Enabled)
                               ' Clearing the screen must not switch save back on.
                               f.clear()
                               Assert.False(f.btnsave1.Enabled)
                               f.Close()
                               LogOff(main)
                           End Sub)
    End Sub
    <Fact>
    Public Sub Issue_without_a_date_asks_for_the_date()
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Issue)(main, main.IssueToolStripMenuItem1)
                   ' Only the department is filled in and the date is blanked. The save must stop
                   ' with exactly the date message.
                   f.griddepart.TextBox1.Text = "GENERAL"
                   f.mktissuedt.Text = ""
                   said = Answering(Sub() f.btnsave1.PerformClick())
                   f.Close()
                   LogOff(main)
               End Sub)
        Assert.Equal({"Please Enter The Issue Date"}, said)
    End Sub
    <Fact>
    Public Sub Stockcalculate_adds_receipts_takes_issues_and_edits_by_the_difference()
        Dim stock = Function() CDbl(host.Scalar("select UnitStock from MstItm where ItemNo = 'I502'"))
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' Item I502's two stock columns both start at 10, so each call below moves them
                   ' from a known figure.
                   host.Exec("update MstItm set UnitStock = 10, PurUnitStock = 10 where ItemNo = 'I502'")
                   ' Stockcalculate is called directly and not through a screen, so the shared
                   ' connection is opened here if needed and no transaction is left on its
                   ' command.
                   If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
                   CmdCommit.Transaction = Nothing
                   ' A new receipt adds its quantity: 10 + 4 = 14.
                   Stockcalculate("INW", "I", "I502", 4, 4, 0, 0)
                   Assert.Equal(14.0, stock())
                   ' An edited receipt of 4 that now reads 6.
                   Stockcalculate("INW", "E", "I502", 6, 6, 4, 4)
                   Assert.Equal(16.0, stock())
                   ' A new issue takes its quantity away: 16 − 3 = 13.
                   Stockcalculate("ISS", "I", "I502", 3, 3, 0, 0)
                   Assert.Equal(13.0, stock())
                   ' A deleted issue gives back, a deleted opening takes away.
                   Stockcalculate("ISS", "D", "I502", 3, 3, 0, 0)
                   Assert.Equal(16.0, stock())
                   ' Deleting an opening of 6 takes it away: 16 − 6 = 10. The purchase-unit stock
                   ' ends at 10 as well.
                   Stockcalculate("OPN", "D", "I502", 6, 6, 0, 0)
                   Assert.Equal(10.0, stock())
                   Assert.Equal(10.0, CDbl(host.Scalar("select PurUnitStock from MstItm where ItemNo = 'I502'")))
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Gate_pass_goes_out_with_its_lines_and_is_cleared()
        Dim gp As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_GetPassReturn)(main, main.GetPassReturnToolStripMenuItem1)
                   f.cmbgatepass.SelectedItem = "Returnable"
                   f.cmbdirectic.SelectedItem = "Direct"
                   KeyPress(f.cmbdirectic, ChrW(13))
                   f.gridtxtpartyname.TextBox1.Text = "STEEL TRADERS"
                   KeyPress(f.gridtxtpartyname.TextBox1, ChrW(13))
                   ' Row 1 is one bolt and row 2 is two nuts, which makes the 3 that the line sum
                   ' must show after the save.
                   For r = 1 To 2
                       f.MSF.Row = r : f.MSF.Col = 6
                       f.gridtxtitemname.TextBox1.Text = If(r = 1, "BOLT M8", "NUT M8")
                       KeyPress(f.gridtxtitemname.TextBox1, ChrW(13))
                       f.MSFtextbox.Text = CStr(r)
                       KeyPress(f.MSFtextbox, ChrW(13))
                   Next
                   ' The pass number, as series and number, is read before the save, since the
                   ' screen may move on to a new one afterwards.
                   gp = f.gridtxtseries.TextBox1.Text & "-" & f.txtgetpassno.Text
                   ' A confirmation first and then the success message, in that order.
                   Assert.Equal({"Are U Sure Want To Insert", "Data Is Inserted Sucessfully"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   ' Its clearance: the pass is listed (a row a line), its rows marked cleared, and saved by RAM.
                   Dim c = Open(Of Frm_GPClearance)(main, main.ToolStripMenuItem9)
                   ' Lists the passes awaiting clearance, one grid row for each pass line.
                   Answering(Sub() c.btnprint1.PerformClick())
                   ' Only the rows of this pass are taken. ToList fixes the row numbers before any
                   ' click changes the grid.
                   For Each row In Enumerable.Range(1, c.MSF.Rows - 1).Where(Function(r) c.MSF.TextMatrix(r, 1) = gp).ToList()
                       c.MSF.Row = row : c.MSF.Col = 4
                       ' A click on the grid control inside MSF, with column 4 current, sets that
                       ' row's status to YES.
                       Raise(c.MSF.Controls.OfType(Of DataGridView)().First(), "OnClick", EventArgs.Empty)
                       Assert.Equal("YES", c.MSF.TextMatrix(row, 4))
                   Next
                   ' Saving without the clearing employee is refused, with exactly one message.
                   Assert.Equal({"Please Enter Clearance By Name"}, Answering(Sub() c.btnsave1.PerformClick()))
                   c.gridtxtclearanceby.TextBox1.Text = "RAM"
                   KeyPress(c.gridtxtclearanceby.TextBox1, ChrW(13))
                   Assert.Equal({"Data Is Updated Sucessfully"}, Answering(Sub() c.btnsave1.PerformClick()))
                   c.Close()
                   LogOff(main)
               End Sub)
        ' str() pads the number with spaces, hence ltrim. With it, series G and number 951 compare
        ' as "G-951".
        Dim entry As String = "(select EntNo from TrnGPR where Series + '-' + ltrim(str(GPNo)) = @p0)"
        ' The two lines saved 1 and 2, so their quantities must sum to 3.
        Assert.Equal(3.0, CDbl(host.Scalar("select sum(Qty) from TrnGPRL where EntNo = " & entry, gp)))
        Assert.Equal("Y", CStr(host.Scalar("select ClrStus from TrnGPR where EntNo = " & entry, gp)))
    End Sub
    <Fact>
    Public Sub Gate_pass_new_keeps_save_and_delete_off_for_a_user_without_those_rights()
        ' The clerk may open the gate pass screen only: no add, edit or delete.
        AdminTests.AsClerk(host, 9612, 211, False,
                           Sub(main)
                               Dim f = Open(Of Frm_GetPassReturn)(main, main.GetPassReturnToolStripMenuItem1)
                               ' Starting a new pass must not enable save or delete for a user
                               ' without those rights.
                               Messages(Sub() f.btnnew1.PerformClick())
                               Assert.False(f.btnsave1.Enabled)
                               Assert.False(f.btndelete1.Enabled)
                               f.Close()
                               LogOff(main)
                           End Sub)
    End Sub
    <Fact>
    Public Sub Gate_pass_clearance_keeps_each_lines_own_pending_status()
        ' A returnable pass of one BOLT M8 and two NUT M8, both lines pending; only the row of the two nuts is cleared.
        host.Exec("delete from TrnGPR where EntNo = 9951; delete from TrnGPRL where EntNo = 9951")
        ' Pass G-951 is dated today and is returnable, with both lines pending.
        host.Exec("insert into TrnGPR (series, GPNo, GPDt, EntNo, CdPartyNm, IsEditDel, GPTyp) values ('G', 951, @p0, 9951, 8001, 'C', 'R')", Date.Today)
        host.Exec("insert into TrnGPRL (EntNo, CdItem, PndStus, Qty, RtnQty) values (9951, 501, 'YES', 1, 0), (9951, 502, 'YES', 2, 0)")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim c = Open(Of Frm_GPClearance)(main, main.ToolStripMenuItem9)
                   Answering(Sub() c.btnprint1.PerformClick())
                   ' Single picks the one row of G-951 whose column 6 reads 2, the nut line, and
                   ' throws if no row or more than one row matches.
                   c.MSF.Row = Enumerable.Range(1, c.MSF.Rows - 1).Single(Function(r) c.MSF.TextMatrix(r, 1) = "G-951" AndAlso c.MSF.TextMatrix(r, 6) = "2")
                   c.MSF.Col = 4
                   ' Clears only that row. The bolt row is not clicked.
                   Raise(c.MSF.Controls.OfType(Of DataGridView)().First(), "OnClick", EventArgs.Empty)
                   c.gridtxtclearanceby.TextBox1.Text = "RAM"
                   Assert.Equal({"Data Is Updated Sucessfully"}, Answering(Sub() c.btnsave1.PerformClick()))
                   c.Close()
                   LogOff(main)
               End Sub)
        ' The bolt line keeps its own pending YES, and only the clicked nut line turns to NO.
        Assert.Equal("YES", CStr(host.Scalar("select PndStus from TrnGPRL where EntNo = 9951 and CdItem = 501")))
        Assert.Equal("NO", CStr(host.Scalar("select PndStus from TrnGPRL where EntNo = 9951 and CdItem = 502")))
    End Sub
    <Fact>
    Public Sub Non_returnable_gate_pass_is_saved_cleared_and_its_slip_printed()
        Dim gp As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_GetPassReturn)(main, main.GetPassReturnToolStripMenuItem1)
                   f.cmbgatepass.SelectedItem = "Non Returnable"
                   f.cmbdirectic.SelectedItem = "Direct"
                   KeyPress(f.cmbdirectic, ChrW(13))
                   f.gridtxtpartyname.TextBox1.Text = "STEEL TRADERS"
                   KeyPress(f.gridtxtpartyname.TextBox1, ChrW(13))
                   For r = 1 To 2
                       f.MSF.Row = r : f.MSF.Col = 6
                       f.gridtxtitemname.TextBox1.Text = If(r = 1, "BOLT M8", "NUT M8")
                       KeyPress(f.gridtxtitemname.TextBox1, ChrW(13))
                       f.MSFtextbox.Text = CStr(r)
                       KeyPress(f.MSFtextbox, ChrW(13))
                   Next
                   ' Saved and printed at once on the GST slip; the party has no address.
                   f.chksaveprint.Checked = True
                   ' Sends the print to the slip chosen by "4".
                   f.cmbprint.Text = "4"
                   ' Any earlier slip file is removed, so the assertion below can only read the
                   ' file that this save prints.
                   If IO.File.Exists("C:\Temp1\GTPASS.txt") Then IO.File.Delete("C:\Temp1\GTPASS.txt")
                   gp = f.gridtxtseries.TextBox1.Text & "-" & f.txtgetpassno.Text
                   Assert.Contains("Data Is Inserted Sucessfully", Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        Dim entry As String = "(select EntNo from TrnGPR where Series + '-' + ltrim(str(GPNo)) = @p0)"
        ' Statuses are YES or NO, and "NO" sorts before "YES". The maximum is NO only when no line
        ' is still pending, so a non-returnable pass must leave every line cleared.
        Assert.Equal("NO", CStr(host.Scalar("select max(PndStus) from TrnGPRL where EntNo = " & entry, gp)))
        Assert.Equal("Y", CStr(host.Scalar("select ClrStus from TrnGPR where EntNo = " & entry, gp)))
        Assert.Contains("Party Name : STEEL TRADERS", IO.File.ReadAllText("C:\Temp1\GTPASS.txt"))
    End Sub
    <Fact>
    Public Sub Issue_gate_pass_of_eleven_lines_is_found_saved_again_with_its_own_issue_and_printed()
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' A non-returnable pass of the issue A-77 with eleven lines, as the screen stores it.
                   host.Exec("delete from TrnGPR where EntNo = -1000703; delete from TrnGPRL where EntNo = -1000703")
                   ' Header of pass GI-903 for issue A-77, dated today without a time part and
                   ' already cleared. The branch comes from branchno so that the search on this
                   ' branch finds it.
                   host.Exec("insert into TrnGPR (EntNo, Series, GPNo, GPDt, GPTyp, CdPartyNm, IsEditDel, Branchno, DirectIC, ISSSeries, ISSNo, ClrStus) " &
                             "values (-1000703, 'GI', 903, convert(datetime, convert(varchar(10), getdate(), 120)), 'N', 8001, 'C', @p0, 'IS', 'A', 77, 'Y')", branchno)
                   For r = 1 To 11
                       host.Exec("insert into TrnGPRL (EntNo, CdItem, Unit, Qty, PndStus, RtnQty, MinStus) values (-1000703, @p0, 'NOS', @p1, 'NO', 0, '0')", 501 + r Mod 2, r)
                   Next
                   Dim f = Open(Of Frm_GetPassReturn)(main, main.GetPassReturnToolStripMenuItem1)
                   ' A double click on the search grid's blank line does nothing.
                   Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
                   ' The search goes by series and number and not by date.
                   f.chkdatewise.Checked = False
                   f.chksrchgpno.Checked = True
                   f.txtsrchserise.Text = "GI"
                   f.txtsrchgpno.Text = "903"
                   Raise(f.btnfind1, "OnClick", EventArgs.Empty)
                   f.DGV.CurrentCell = f.DGV.Rows(0).Cells(0)
                   ' Opens the found pass, the first result row, on the screen.
                   Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
                   ' Replies are given to the save's prompts. Exactly one message, the update
                   ' confirmation, must be collected.
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick(), "No", "OK"))
                   ' Any earlier slip file is removed so that the assertion reads the print made
                   ' below.
                   If IO.File.Exists("C:\Temp1\GTPASS.txt") Then IO.File.Delete("C:\Temp1\GTPASS.txt")
                   f.cmbprint.Text = "4"
                   Answering(Sub() f.btnprint1.PerformClick(), "OK")
                   f.Close()
                   LogOff(main)
               End Sub)
        ' The cleanup runs before the assertions, so failing assertions do not leave pass -1000703
        ' behind.
        host.Exec("delete from TrnGPR where EntNo = -1000703; delete from TrnGPRL where EntNo = -1000703")
        Assert.Equal({"Are U Sure Want To Update"}, said)
        ' The eleventh line starts a second page.
        Assert.Contains("11   I502", IO.File.ReadAllText("C:\Temp1\GTPASS.txt"))
    End Sub
    <Fact>
    Public Sub Purchase_stores_and_production_screens_open_from_their_menu_items()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim failed As New List(Of String)
                   ' Errors raised on the UI thread while a screen opens are collected instead of
                   ' ending the run.
                   Dim onError As Threading.ThreadExceptionEventHandler = Sub(s2, e2) failed.Add(e2.Exception.ToString())
                   AddHandler Application.ThreadException, onError
                   ' The menu items of the purchase, stores and production screens, named as the
                   ' main form declares them, separated by single spaces.
                   For Each name In ("IndentToolStripMenuItem1 ApproveIndentToolStripMenuItem1 InquiryToolStripMenuItem1 PurchaseOrderToolStripMenuItem1 ApprovePOToolStripMenuItem9 " &
                                     "POCleranceToolStripMenuItem POChangePartyToolStripMenuItem MaterialInwardNoteToolStripMenuItem IntimationToolStripMenuItem1 " &
                                     "InspectionClearanceToolStripMenuItem GRNToolStripMenuItem1 GRNEncloserToolStripMenuItem1 PurchaseEntryToolStripMenuItem BillToBillOpening " &
                                     "IssueToolStripMenuItem1 IssueReturnToolStripMenuItem1 GetPassReturnToolStripMenuItem1 ToolStripMenuItem9 ScrapMaterialReturnToolStripMenuItem " &
                                     "ToolStripMenuItem4 MachineEntryToolStripMenuItem PartsEntryToolStripMenuItem FinishGoodsManufactureToolStripMenuItem9 " &
                                     "FinishGoodsInwardEntryToolStripMenuItem DispatchMachineToolStripMenuItem PhysicalDispatchMachineToolStripMenuItem " &
                                     "MEINPROCESSREPORTToolStripMenuItem InProcessEquipmentReportToolStripMenuItem StockCalculationToolStripMenuItem").Split(" "c)
                       ' Looked up by reflection, with non-public members included. VB exposes
                       ' designer controls as properties, so GetProperty finds them by name.
                       Dim item = CType(main.GetType().GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(main), ToolStripMenuItem)
                       ' Snapshot of the open child screens, so that the difference afterwards is
                       ' the screen the click opened.
                       Dim before = main.MdiChildren.ToList()
                       Answering(Sub() item.PerformClick(), "OK", "No")
                       Dim opened = main.MdiChildren.Except(before).ToList()
                       ' A click that opens nothing, or whose first new screen is hidden, is
                       ' recorded as a failure.
                       If opened.Count = 0 OrElse Not opened(0).Visible Then failed.Add(name & " opened no screen")
                       For Each f In opened
                           ' Each new screen is closed, with replies for any prompts on closing,
                           ' so the next item starts clean.
                           Answering(Sub() f.Close(), "OK", "Yes")
                       Next
                   Next
                   ' The handler is removed before logging off, so errors after the loop are not
                   ' recorded.
                   RemoveHandler Application.ThreadException, onError
                   LogOff(main)
                   ' All failures and collected exceptions are reported together, one to a line.
                   Assert.True(failed.Count = 0, String.Join(vbLf, failed))
               End Sub)
    End Sub
    <Fact>
    Public Sub Manufacturing_equipment_entry_opens_a_job_for_the_equipment()
        ' Equipment item 601 is added only once. The later equipment tests repeat the same guard,
        ' so any of them can run first.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        Dim no As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_ManufacturingEquipmentEntry)(main, main.ToolStripMenuItem4)
                   ' Saving before an equipment number is given is refused, with exactly one
                   ' message.
                   Assert.Equal({"Please Enter The Equipment No !!"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.GridtxtEQPNo.TextBox1.Text = "E601"
                   KeyPress(f.GridtxtEQPNo.TextBox1, ChrW(13))
                   ' Enter on the number fills in the equipment's name from the item master.
                   Assert.Equal("PUMP SET", f.Gridtxtequipmentname.TextBox1.Text)
                   KeyPress(f.Gridtxtequipmentname.TextBox1, ChrW(13))
                   f.txtqty.Text = "1"
                   ' The document number is read before the save and used to find the stored job.
                   no = f.txtdocno.Text
                   Assert.Equal({"Are U Sure Want To Insert", "Record Is Successfully Inserted !!"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' The stored job in series A names its equipment by item code 601, not by number or name.
        Assert.Equal(601L, CLng(host.Scalar("select EQPNm from TrnEQP where Series = 'A' and DocNo = @p0 and IsEditDel = 'C'", no)))
    End Sub
    <Fact>
    Public Sub Manufacturing_equipment_entry_refuses_a_consumed_part_whose_name_no_item_has()
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        Dim no As String = ""
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_ManufacturingEquipmentEntry)(main, main.ToolStripMenuItem4)
                   f.GridtxtEQPNo.TextBox1.Text = "E601"
                   KeyPress(f.GridtxtEQPNo.TextBox1, ChrW(13))
                   KeyPress(f.Gridtxtequipmentname.TextBox1, ChrW(13))
                   f.txtqty.Text = "1"
                   no = f.txtdocno.Text
                   ' Two consumed parts: 2 NUT M8 at 4, then one under a name that no item has.
                   f.MSF2.Rows = 4
                   f.MSF2.set_TextMatrix(1, 2, "I502") : f.MSF2.set_TextMatrix(1, 4, "NUT M8")
                   f.MSF2.set_TextMatrix(1, 6, "2") : f.MSF2.set_TextMatrix(1, 8, "4") : f.MSF2.set_TextMatrix(1, 10, "8")
                   f.MSF2.set_TextMatrix(2, 4, "NUT M9") : f.MSF2.set_TextMatrix(2, 6, "1")
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' The insert is confirmed first, and then the whole save is refused on the unknown name.
        Assert.Equal({"Are U Sure Want To Insert", "Item Name is Not Match With DataBase, So Enter Correct Item Name !!"}, said)
        ' Nothing of the refused job is stored under its document number.
        Assert.Equal(0, CInt(host.Scalar("select count(*) from TrnEQP where Series = 'A' and DocNo = @p0", no)))
    End Sub

    ''' <summary>Opens the entry of an equipment number from the screen's search, whatever its start date.</summary>
    Shared Sub FindEquipmentEntry(f As Frm_ManufacturingEquipmentEntry, eqpNo As String)
        ' The start-date filter is switched off so that a job is found by number whatever its
        ' start date. A double click on the first result row then loads it.
        f.btnsearch1.PerformClick()
        f.chkstartdt.Checked = False
        f.gridtxtsrcheqpno.TextBox1.Text = eqpNo
        f.btnfind1.PerformClick()
        f.MSFSrch.Row = 1 : f.MSFSrch.Col = 1
        Raise(f.MSFSrch.Controls.OfType(Of DataGridView)().First(), "OnDoubleClick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub Manufacturing_equipment_entry_found_and_saved_keeps_its_quantity()
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        ' Removes any job -947 left by an interrupted run.
        host.Exec("delete from TrnEQP where EntNo = -947")
        Dim qty As String = ""
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' A job of three pumps, found by its number, is saved again unchanged.
                   host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, IsEditDel, Branchno, Data) values (-947, 'Q', 947, 'E947', '601', 3, getdate(), 'C', @p0, 'Inv')", branchno)
                   Dim f = Open(Of Frm_ManufacturingEquipmentEntry)(main, main.ToolStripMenuItem4)
                   FindEquipmentEntry(f, "E947")
                   ' The quantity as the screen shows it after loading, checked against the 3
                   ' stored.
                   qty = f.txtqty.Text
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick()))
                   Answering(Sub() f.Close())
                   LogOff(main)
               End Sub)
        ' Read before the cleanup deletes the row. The assertions follow the cleanup.
        Dim stored As Double = CDbl(host.Scalar("select Qty from TrnEQP where EntNo = -947"))
        host.Exec("delete from TrnEQP where EntNo = -947")
        Assert.Equal({"Are U Sure Want To Update", "Record Is Successfully Updated !!"}, said)
        Assert.Equal(3.0, stored)
        Assert.Equal("3", qty)
    End Sub

    <Fact>
    Public Sub Manufacturing_equipment_entry_refused_an_end_date_is_saved_open()
        ' A PRESS LINE needs 2 NUT M8 issued straight to the job before it may be closed.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 606")) = 0 Then
            ' Press line item 606 and its part list, one part of 2 I502, are inserted together,
            ' only when the item is absent.
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (606, 'E606', 'PRESS LINE', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
            host.Exec("insert into MstEQPL (CdItem, PartNo, Unit, Qty, ItemCode, Data) values (606, 'I502', 'NOS', 2, 502, 'DI')")
        End If
        Dim no As String = ""
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_ManufacturingEquipmentEntry)(main, main.ToolStripMenuItem4)
                   f.GridtxtEQPNo.TextBox1.Text = "E606"
                   KeyPress(f.GridtxtEQPNo.TextBox1, ChrW(13))
                   KeyPress(f.Gridtxtequipmentname.TextBox1, ChrW(13))
                   f.txtqty.Text = "1"
                   no = f.txtdocno.Text
                   ' Closing it at once is refused and the end date is cleared; the job is then saved open.
                   f.mtbmeenddate.Text = Date.Today.ToString("dd/MM/yyyy")
                   ' The first save is refused for the short issue and clears the end date. The
                   ' second save inserts the job, which stays open.
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick()))
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick()))
                   Answering(Sub() f.Close())
                   LogOff(main)
               End Sub)
        Assert.Equal({"Check Direct List Item is not Enough Issue Qty as Per Required Qty", "Are U Sure Want To Insert", "Record Is Successfully Inserted !!"}, said)
        ' Exactly one job under this document number, with equipment 606 and no end date.
        Assert.Equal(1, CInt(host.Scalar("select count(*) from TrnEQP where Series = 'A' and DocNo = @p0 and EQPNm = '606' and EndDt is null", no)))
    End Sub

    <Fact>
    Public Sub Manufacturing_equipment_entry_with_an_issue_is_not_deleted()
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        ' Removes rows of job -948 and its issue left by an interrupted run.
        host.Exec("delete from TrnEQP where EntNo = -948; delete from TrnIssue where EntNo = -948")
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' Job Q-948 has had material issued to it.
                   host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, IsEditDel, Branchno, Data) values (-948, 'Q', 948, 'E948', '601', 1, getdate(), 'C', @p0, 'Inv')", branchno)
                   ' An issue whose MachineId is the job's series and number, Q-948, which ties
                   ' the material to that job.
                   host.Exec("insert into TrnIssue (EntNo, MachineId, IssueTyp, IsEditDel, Branchno) values (-948, 'Q-948', 'MACH', 'C', @p0)", branchno)
                   Dim f = Open(Of Frm_ManufacturingEquipmentEntry)(main, main.ToolStripMenuItem4)
                   FindEquipmentEntry(f, "E948")
                   f.mtbmeenddate.Text = Date.Today.ToString("dd/MM/yyyy")
                   ' The deletion must be refused with exactly this one message.
                   said.AddRange(Answering(Sub() f.btndelete1.PerformClick()))
                   Answering(Sub() f.Close())
                   LogOff(main)
               End Sub)
        ' Counted before the cleanup below. A count of 1 shows the job survived the refused
        ' delete.
        Dim kept As Integer = CInt(host.Scalar("select count(*) from TrnEQP where EntNo = -948"))
        host.Exec("delete from TrnEQP where EntNo = -948; delete from TrnIssue where EntNo = -948")
        Assert.Equal({"You Can't Delete because Issue Done Of Given MEE Code"}, said)
        Assert.Equal(1, kept)
    End Sub

    <Fact>
    Public Sub Manufacturing_equipment_consumables_take_a_later_date_of_a_smaller_day_and_an_unknown_number_goes_to_the_name()
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_ManufacturingEquipmentEntry)(main, main.ToolStripMenuItem4)
                   f.MSF4.Row = 1 : f.MSF4.Col = 2
                   f.AtxtsetPINo.TextBox1.Text = "NO SUCH NO"
                   ' An unknown number moves the cursor on to column 4, the name, instead of
                   ' stopping at the number.
                   KeyPress(f.AtxtsetPINo.TextBox1, ChrW(13))
                   Assert.Equal(4, f.MSF4.Col)
                   ' The job starts on the 15th of the month.
                   f.mtbmestartdate.Text = "15/01/2026"
                   f.MSF4.Col = 14
                   ' A date on the 2nd of the following month has a smaller day but is later than
                   ' the start. It is accepted, and the cursor moves to row 2.
                   f.mtbdate.Text = "02/02/2026"
                   said.AddRange(Answering(Sub() MaskedKeyPress(f.mtbdate, ChrW(13))))
                   Assert.Equal(2, f.MSF4.Row)
                   f.MSF4.Col = 14
                   ' A date earlier than the start is refused, and the cursor stays on row 2.
                   f.mtbdate.Text = "10/01/2026"
                   said.AddRange(Answering(Sub() MaskedKeyPress(f.mtbdate, ChrW(13))))
                   Assert.Equal(2, f.MSF4.Row)
                   Answering(Sub() f.Close())
                   LogOff(main)
               End Sub)
        ' Only the earlier date produced a message, so the later date of a smaller day was
        ' compared as a whole date, not by its day.
        Assert.Equal({"MEStartDate is smaller Then Date, so Enter Date Must Be Greter MEStartDate"}, said)
    End Sub
End Class
