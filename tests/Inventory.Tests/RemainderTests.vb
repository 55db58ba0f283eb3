' Drives the dispatch, physical dispatch, in-process equipment and stock-wise item screens end to
' end and checks what they store or print. Each test seeds rows under fixed keys with host.Exec,
' runs the screen steps inside Ui.Run between LogIn and LogOff, and collects the message texts
' that Answering returns. Edits and deletes are then checked through the counts of rows flagged C,
' E and D in IsEditDel. Report output is read from the single file C:\temp1\2.html, so every print
' deletes it first and closes the browser windows the print opens. StockRow turns one item's row
' of the stock-wise report into numbers that the stock tests compare before and after an issue.
Imports Inventory

''' <summary>The remaining jobs: the dispatch screens' search, edit and delete; the in-process equipment detail report; the stock-wise item report's issues.</summary>
<Collection("Inventory")>
Public Class RemainderTests
    ''' <summary>
    ''' Shared fixture of the "Inventory" collection, used to seed rows and to query them directly
    ''' after the screens have run.
    ''' </summary>
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
        ' xUnit builds a new instance for each test, so this runs before every test in the class.
        Stores.Items(host)
    End Sub

    ''' <summary>Double-clicks the first row of a search grid.</summary>
    Private Shared Sub PickFirst(grid As AxMSFlexGridLib.AxMSFlexGrid)
        ' The double-click handler reads the current row, so row 1 (the first row after row 0) is
        ' selected first.
        grid.Row = 1 : grid.Col = 1
        ' The event goes to the first DataGridView hosted inside the grid control, not to the grid
        ' itself; First throws if the grid hosts none.
        Raise(grid.Controls.OfType(Of DataGridView)().First(), "OnDoubleClick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub Dispatch_found_by_its_party_is_edited_then_deleted()
        ' Clears what earlier runs left under these keys, so the final counts of exactly one E row
        ' and one D row hold on every run.
        host.Exec("delete from TrnEQP where EntNo = -911; delete from TrnDispatch where MachineNo = 'D-911'")
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, EndDt, IsEditDel, Branchno, Data) values (-911, 'D', 911, 'E911', '502', 1, getdate(), getdate(), 'C', '1', 'EQP')")
        ' The ledger is added only when missing and is never deleted; the party name typed on the
        ' screen must match its LedNmE.
        If CInt(host.Scalar("select count(*) from MstLedger where CdLed = 8011")) = 0 Then
            host.Exec("insert into MstLedger (LedNmE, CdLed, Approve, TableName, Deactive, AccTy, Other5) values ('DISPATCH PARTY', 8011, '1', 'Ledger', 'N', 'SC', '')")
        End If
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_DispatchMachine)(main, main.DispatchMachineToolStripMenuItem)
                   ' The series is filled only when the screen opened with it blank.
                   If f.Gridtxtdispatchseries.TextBox1.Text = "" Then f.Gridtxtdispatchseries.TextBox1.Text = "A"
                   f.GridtxtdispatchPartyNm.TextBox1.Text = "DISPATCH PARTY"
                   f.GridtxtMachineNo.TextBox1.Text = "D-911"
                   KeyPress(f.GridtxtMachineNo.TextBox1, ChrW(13))
                   f.txtremarks.Text = "BY ROAD"
                   ' The first save's messages are dropped, so the expected list starts with the
                   ' refusal below.
                   Answering(Sub() f.btnsave1.PerformClick())
                   ' Found by its party, it opens for editing.
                   f.btnsearch1.PerformClick()
                   f.chkparty.Checked = True
                   f.Gridtxtpartysearch.TextBox1.Text = "DISPATCH PARTY"
                   f.btnfind1.PerformClick()
                   PickFirst(f.MSF)
                   Assert.Equal("EDIT MODE", f.lblmode.Text)
                   Assert.Equal("D-911", f.GridtxtMachineNo.TextBox1.Text)
                   Assert.Equal("BY ROAD", f.txtremarks.Text)
                   ' Without a machine it is refused; then saved with new remarks.
                   f.GridtxtMachineNo.TextBox1.Text = ""
                   ' The refusal shows only its message, with no confirmation, which is why the
                   ' update prompt follows it directly in the list.
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick()))
                   f.GridtxtMachineNo.TextBox1.Text = "D-911"
                   f.txtremarks.Text = "BY RAIL"
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick()))
                   ' Found again, it is deleted.
                   f.btnsearch1.PerformClick()
                   f.chkparty.Checked = True
                   f.Gridtxtpartysearch.TextBox1.Text = "DISPATCH PARTY"
                   f.btnfind1.PerformClick()
                   PickFirst(f.MSF)
                   Assert.Equal("BY RAIL", f.txtremarks.Text)
                   said.AddRange(Answering(Sub() f.btndelete1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Three collected clicks give five messages: the refusal, the update's confirm and result,
        ' and the delete's confirm and result.
        Assert.Equal({"Please Enter The Machine No", "Are U Sure Want To Update", "Record Is Successfully Updated !!", "Are U Sure Want To Delete", "Record Is Deleted !!"}, said)
        Dim rows As String = "select count(*) from TrnDispatch where MachineNo = 'D-911' and IsEditDel = @p0"
        Assert.Equal(1, CInt(host.Scalar(rows, "E")))
        Assert.Equal(1, CInt(host.Scalar(rows, "D")))
        ' After the update and the delete no C row is left: the update leaves one row flagged E
        ' and the delete leaves one flagged D.
        Assert.Equal(0, CInt(host.Scalar(rows, "C")))
        ' The subquery ties the D row to the E row through CdOldEnt, so this checks that the
        ' deleted row is the edited copy and still carries BY RAIL.
        Assert.Equal("BY RAIL", CStr(host.Scalar("select Remarks from TrnDispatch where MachineNo = 'D-911' and IsEditDel = 'D' and CdOldEnt = (select EntNo from TrnDispatch where MachineNo = 'D-911' and IsEditDel = 'E')")))
    End Sub

    <Fact>
    Public Sub Physical_dispatch_found_by_its_machine_is_edited_then_deleted_leaving_other_dispatches_lines()
        ' A finished PUMP SET job packing two BOLT M8 and four NUT M8, all inwarded; another machine's BOLT M8 line sent in full.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            ' Seeded only when missing, so item 601 persists between runs.
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        host.Exec("delete from TrnEQP where EntNo = -913; delete from TrnEQPL where EntNo = -913; delete from TrnFGIInward where Entno = -913; delete from TrnFGIInwardL where EntNo = -913; delete from TrnPhysicalDispatch where DispatchNo in ('P-913', 'P-914'); delete from TrnPhysicalDispatchL where EntNo = -914")
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, EndDt, IsEditDel, Branchno, Data) values (-913, 'P', 913, 'E913', '601', 1, getdate(), getdate(), 'C', '1', 'EQP')")
        host.Exec("insert into TrnEQPL (EntNo, ItemCode, PartNo, UQty, Data, YesORNo) values (-913, 501, 'I501', 2, 'PAK', 'NO'), (-913, 502, 'I502', 4, 'PAK', 'NO')")
        host.Exec("insert into TrnFGIInward (Entno, EQPNo, IsEditDel, Data, Branchno) values (-913, 'P-913', 'C', 'INW', '1')")
        ' ReqQty equals InwQty on both lines, so the whole job counts as inwarded.
        host.Exec("insert into TrnFGIInwardL (EntNo, CdItem, ReqQty, InwQty) values (-913, 501, 2, 2), (-913, 502, 4, 4)")
        ' A second dispatch, P-914, sends item 501 in full; the last assertion checks that the
        ' edit and delete of P-913 leave its line alone.
        host.Exec("insert into TrnPhysicalDispatch (EntNo, DispatchNo, CdDispatch, IsEditDel, Data, Branchno, CdParty) values (-914, 'P-914', 601, 'C', 'PDP', '1', 8001)")
        host.Exec("insert into TrnPhysicalDispatchL (EntNo, CdItem, ReqQty, Qty, DispStatus) values (-914, 501, 2, 2, 'YES')")
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_PhysicalDispatchMachine)(main, main.PhysicalDispatchMachineToolStripMenuItem)
                   f.GridtxtdispatchPartyNm.TextBox1.Text = "STEEL TRADERS"
                   f.Gridtxtdispatchno.TextBox1.Text = "P-913"
                   ' Setting Text does not move focus, so Leave is raised directly to make the
                   ' screen act on the entered dispatch number.
                   Raise(f.Gridtxtdispatchno, "OnLeave", EventArgs.Empty)
                   f.txttranspoternm.Text = "FAST CARRIERS"
                   f.txttruckno.Text = "GJ-1"
                   f.txtdrivernm.Text = "SHYAM"
                   f.txtcontactno.Text = "98250"
                   KeyPress(f.txtcontactno, ChrW(13))
                   ' Two Enter presses: the check on column 13 shows 2 landing on the first line
                   ' and 1 on the second, so two BOLT M8 and one of the four NUT M8 are sent, 3 in
                   ' all.
                   f.Txtset.Text = "2"
                   KeyPress(f.Txtset, ChrW(13))
                   f.Txtset.Text = "1"
                   KeyPress(f.Txtset, ChrW(13))
                   Answering(Sub() f.btnsave1.PerformClick())
                   ' Found by its machine, it opens with its quantities.
                   f.btnsearch1.PerformClick()
                   f.chkdspno.Checked = True
                   f.Gridtxtdspno.TextBox1.Text = "P-913"
                   f.btnfind1.PerformClick()
                   PickFirst(f.MSFSearch)
                   Assert.Equal("EDIT MODE", f.lblmode.Text)
                   Assert.Equal("GJ-1", f.txttruckno.Text)
                   ' Column 13 holds the sent quantities, shown with two decimals.
                   Assert.Equal({"2.00", "1.00"}, {f.MSF.TextMatrix(1, 13), f.MSF.TextMatrix(2, 13)})
                   ' Without a transporter it is refused; then saved on another truck.
                   f.txttranspoternm.Text = ""
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick()))
                   f.txttranspoternm.Text = "FAST CARRIERS"
                   f.txttruckno.Text = "GJ-2"
                   said.AddRange(Answering(Sub() f.btnsave1.PerformClick()))
                   ' Found again, it is deleted.
                   f.btnsearch1.PerformClick()
                   f.chkdspno.Checked = True
                   f.Gridtxtdspno.TextBox1.Text = "P-913"
                   f.btnfind1.PerformClick()
                   PickFirst(f.MSFSearch)
                   Assert.Equal("GJ-2", f.txttruckno.Text)
                   said.AddRange(Answering(Sub() f.btndelete1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        Assert.Equal({"Please Enter The Transpoter Name.", "Are U Sure Want To Update", "Record Is Successfully Updated !!", "Are U Sure Want To Delete", "Record Is Deleted !!"}, said)
        Dim rows As String = "select count(*) from TrnPhysicalDispatch where DispatchNo = 'P-913' and IsEditDel = @p0"
        Assert.Equal(1, CInt(host.Scalar(rows, "E")))
        Assert.Equal(1, CInt(host.Scalar(rows, "D")))
        Assert.Equal(0, CInt(host.Scalar(rows, "C")))
        ' The D row is the updated copy, so the truck and line totals below are those saved by the
        ' edit.
        Dim edited As String = "(select EntNo from TrnPhysicalDispatch where DispatchNo = 'P-913' and IsEditDel = 'D')"
        Assert.Equal("GJ-2", CStr(host.Scalar("select TruckNo from TrnPhysicalDispatch where EntNo = " & edited)))
        ' 2 + 1 = 3, the quantities entered before the first save, carried through the edit.
        Assert.Equal(3.0, CDbl(host.Scalar("select sum(Qty) from TrnPhysicalDispatchL where EntNo = " & edited)))
        ' The other machine's line is still sent in full.
        Assert.Equal("YES", CStr(host.Scalar("select DispStatus from TrnPhysicalDispatchL where EntNo = -914")))
    End Sub

    <Fact>
    Public Sub In_process_equipment_detail_sets_what_a_jobs_parts_need_against_what_was_issued_to_it()
        ' A MIXER packing two ROTORs, each of 3 KG of COPPER WIRE.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 603")) = 0 Then
            ' All three items and both list rows are seeded under the single check for item 603,
            ' so they are taken as present whenever 603 exists.
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values " &
                      "(603, 'E603', 'MIXER', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1'), (704, 'FG704', 'ROTOR', 'NOS', 10001, 10001, 10001, 'ITM', 0, '1'), (803, 'R803', 'COPPER WIRE', 'KG', 10002, 10001, 10001, 'ITM', 0, '1')")
            ' A ROTOR takes 3 KG of COPPER WIRE and a MIXER packs 2 ROTORs, so a job of 3 mixers
            ' needs 3 × 2 × 3 = 18 KG.
            host.Exec("insert into MstFGIL (FGICode, PlusMinus, Qty, CdItem) values (704, '+', 3, 803)")
            host.Exec("insert into MstEQPL (CdItem, PartNo, Unit, Qty, ItemCode, Type, Amount, Data) values (603, 'FG704', 'NOS', 2, 704, 'PART', 0, 'PAK')")
        End If
        Dim html As String = ""
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' A job of three mixers, entered on its screen, takes its packing list from the equipment.
                   Dim m = Open(Of Frm_ManufacturingEquipmentEntry)(main, main.ToolStripMenuItem4)
                   m.GridtxtEQPNo.TextBox1.Text = "E603"
                   ' Enter is pressed on the number, the name and the end date in turn, with
                   ' MaskedKeyPress for the masked date box.
                   KeyPress(m.GridtxtEQPNo.TextBox1, ChrW(13))
                   KeyPress(m.Gridtxtequipmentname.TextBox1, ChrW(13))
                   m.txtqty.Text = "3"
                   MaskedKeyPress(m.mtbmeenddate, ChrW(13))
                   ' The job reference is series, dash, doc number, read before saving; an issue
                   ' is tied to the job by this text in MachineId, and the report is asked for it
                   ' below.
                   Dim job As String = m.gridtxtseries.TextBox1.Text & "-" & m.txtdocno.Text
                   Answering(Sub() m.btnsave1.PerformClick())
                   m.Close()
                   ' 8 KG of copper issued to the job at 50.
                   host.Exec("delete from TrnIssue where EntNo = -915; delete from TrnIssueL where EntNo = -915; delete from TrnSubIssueL where EntNo = -915")
                   ' The issue is seeded directly with the job's reference as MachineId and the
                   ' session's branchno, in the machine issue type.
                   host.Exec("insert into TrnIssue (EntNo, MachineId, IssueTyp, IsEditDel, Branchno) values (-915, @p0, 'MACH', 'C', @p1)", job, branchno)
                   host.Exec("insert into TrnIssueL (EntNo, CdItem, IssueQty) values (-915, 803, 8)")
                   ' The rate of 50 on 8 KG gives the 400.00 amount in the report row.
                   host.Exec("insert into TrnSubIssueL (EntNo, CdItem, Issue, Rate) values (-915, 803, 8, 50)")
                   Dim f = Open(Of Frm_InProcessEquipment)(main, main.InProcessEquipmentReportToolStripMenuItem)
                   ' A job number that is not in the list is refused.
                   f.gridtxtmacnm.TextBox1.Text = "Z-999"
                   ' The unknown job's message is answered with OK and is the only message
                   ' collected in this test.
                   said.AddRange(Answering(Sub() KeyPress(f.gridtxtmacnm.TextBox1, ChrW(13)), "OK"))
                   f.gridtxtmacnm.TextBox1.Text = job
                   ' Deleting the file first means the read below can only see this print's
                   ' report.
                   If IO.File.Exists("C:\temp1\2.html") Then IO.File.Delete("C:\temp1\2.html")
                   said.AddRange(Answering(Sub() f.btnprint1.PerformClick(), "OK"))
                   ' ToList takes a snapshot, so closing windows does not change the collection
                   ' being looped over.
                   For Each br In Application.OpenForms.OfType(Of FrmBrowser)().ToList() : br.Close() : Next
                   f.Close()
                   html = IO.File.ReadAllText("C:\temp1\2.html")
                   LogOff(main)
               End Sub)
        Assert.Equal({"'Z-999' is not in the list."}, said)
        ' Six rotors need 18 KG; 8 issued at 50, none used yet, 10 still to issue.
        Assert.Contains("<tr><td>R803</td><td>COPPER WIRE</td><td>KG</td><td class=""r"">18.00</td><td class=""r"">8.00</td><td class=""r"">400.00</td><td class=""r"">0.00</td><td class=""r"">8.00</td><td class=""r"">10.00</td></tr>", html)
    End Sub

    ''' <summary>The stock-wise item report's figures of one item (opening, inward, issue and closing quantity and amount) from its HTML row.</summary>
    Private Shared Function StockRow(main As MDIParent1, itemNo As String) As Double()
        ' Opens the report in its default mode with no item chosen and prints it.
        Dim f = Open(Of Frm_StockWiseItemReport)(main, main.StockWiseItemReportToolStripMenuItem)
        If IO.File.Exists("C:\temp1\2.html") Then IO.File.Delete("C:\temp1\2.html")
        Answering(Sub() f.btnprint1.PerformClick(), "OK")
        For Each br In Application.OpenForms.OfType(Of FrmBrowser)().ToList() : br.Close() : Next
        f.Close()
        ' Matches non-greedily from the item's number cell to the end of its row; if no row has
        ' that number, Groups(1).Value is empty and an empty array is returned.
        Dim row = Text.RegularExpressions.Regex.Match(IO.File.ReadAllText("C:\temp1\2.html"), "<tr><td>" & itemNo & "</td>(.*?)</tr>").Groups(1).Value
        ' Only right-aligned cells holding digits, minus signs and points are taken, in order: 0
        ' and 1 opening quantity and amount, 2 and 3 inward, 4 and 5 issue, 6 and 7 closing.
        Return Text.RegularExpressions.Regex.Matches(row, "<td class=""r"">([-0-9.]+)</td>").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) CDbl(m.Groups(1).Value)).ToArray()
    End Function

    <Fact>
    Public Sub Stock_wise_item_report_counts_an_issue_in_its_issue_and_closing_columns()
        Dim before As Double() = Nothing, after As Double() = Nothing
        Dim said As New List(Of String)
        Dim amount As Double
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' Receipt and GRN come before the first reading, so the two readings differ
                   ' only by the issue made between them.
                   Entries.Received(main)
                   Entries.GRN(main)
                   before = StockRow(main, "I501")
                   Entries.Issue(main)
                   after = StockRow(main, "I501")
                   ' The issue's amount is the sum of PQty × PRate over the sub-lines of the entry
                   ' with the highest EntNo in TrnIssue, taken as the issue just saved.
                   amount = CDbl(host.Scalar("select sum(PQty * PRate) from TrnSubIssueL where EntNo = (select max(EntNo) from TrnIssue)"))
                   ' The detail statement needs an item.
                   Dim f = Open(Of Frm_StockWiseItemReport)(main, main.StockWiseItemReportToolStripMenuItem)
                   ' Detail mode with no item chosen is refused with a message.
                   f.rbdetail.Checked = True
                   said.AddRange(Answering(Sub() f.btnprint1.PerformClick(), "OK"))
                   f.Close()
                   LogOff(main)
               End Sub)
        Assert.Equal({"Please Enter The Item Name !"}, said)
        ' Three BOLT M8 issued at their lots' rates (earlier tests' lots may have no GRN rate): issue quantity and amount go up, closing quantity and amount down.
        Assert.Equal({before(4) + 3, before(5) + amount, before(6) - 3, before(7) - amount}, {after(4), after(5), after(6), after(7)})
    End Sub

    <Fact>
    Public Sub Stock_wise_item_report_leaves_rate_0_on_an_issue_line_with_no_receipt_line()
        ' An issue line for item 501 with no receipt line behind it, stored with both rates at 0.
        host.Exec("insert into TrnSubIssueL (EntNo, CdItem, Issue, Rate, Prate, AtoNoMinl, IssReturn) values (1000997, 501, 1, 0, 0, '0', 0)")
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       ' Printing the report is the step under test; its figures are not used.
                       StockRow(main, "I501")
                       LogOff(main)
                   End Sub)
            ' No confirmed receipt line gives a rate, so the line keeps its stored 0 in both rates.
            Assert.Equal(1, CInt(host.Scalar("select count(*) from TrnSubIssueL where EntNo = 1000997 and Rate = 0 and Prate = 0")))
        Finally
            ' Runs even when the assertion fails, so the line never enters later tests' report
            ' figures.
            host.Exec("delete from TrnSubIssueL where EntNo = 1000997")
        End Try
    End Sub
End Class
