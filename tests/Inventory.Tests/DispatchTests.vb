' Exercises the machine-job screens end to end: each test writes its job rows (TrnEQP headers and
' TrnEQPL parts, plus inward, issue and earlier dispatch rows where needed) straight into the
' database, drives the form inside Ui.Run, and reads the stored rows back with Scalar afterwards.
' A machine number on screen is the job's Series and DocNo joined by a dash, so the job with
' Series 'D' and DocNo 901 is entered as D-901. Most tests delete their own rows by fixed entry
' number or machine number before inserting, so a rerun on the same database starts from the same
' state. Messages raised by an action are compared as a list from Answering, and some calls also
' pass it the replies 'No' or 'OK'. Rows that carry branchno are written or updated after LogIn.
Imports Inventory

''' <summary>The machine jobs: finish-goods manufacture and inward, dispatch and physical dispatch of a machine, scrap return.</summary>
<Collection("Inventory")>
Public Class DispatchTests
    ''' <summary>
    ''' The collection's shared host; every insert, delete and check in these tests goes through it.
    ''' </summary>
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
        ' Stores.Items is run with the host each time the class is built, and xUnit builds a new
        ' instance for every test, so it runs before each one.
        Stores.Items(host)
    End Sub

    <Fact>
    Public Sub Dispatch_of_a_finished_machine_is_stored_once_for_its_party()
        ' A finished machine job (EndDt set) making BOLT M8.
        host.Exec("delete from TrnEQP where Series = 'D' and DocNo = 901; delete from TrnDispatch where MachineNo = 'D-901'")
        ' EQPNm holds the made item's code as text, '501'; the form shows it as BOLT M8 and the
        ' save stores it as MachineCode 501.
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, EndDt, IsEditDel, Branchno, Data) values (-901, 'D', 901, 'E901', '501', 1, getdate(), getdate(), 'C', '1', 'EQP')")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_DispatchMachine)(main, main.DispatchMachineToolStripMenuItem)
                   ' The series is filled with A only when the form leaves it empty, so a series
                   ' the form already chose is kept.
                   If f.Gridtxtdispatchseries.TextBox1.Text = "" Then f.Gridtxtdispatchseries.TextBox1.Text = "A"
                   f.GridtxtdispatchPartyNm.TextBox1.Text = "STEEL TRADERS"
                   ' A machine number that no job has is refused.
                   f.GridtxtMachineNo.TextBox1.Text = "D-999"
                   ' D-999 matches no TrnEQP row, so Enter brings up the check message instead of
                   ' filling the machine name.
                   Assert.Equal({"Please Check The Machine No"}, Answering(Sub() KeyPress(f.GridtxtMachineNo.TextBox1, ChrW(13))))
                   f.GridtxtMachineNo.TextBox1.Text = "D-901"
                   KeyPress(f.GridtxtMachineNo.TextBox1, ChrW(13))
                   Assert.Equal("BOLT M8", f.GridtxtMachineName.TextBox1.Text)
                   f.txtremarks.Text = "BY ROAD"
                   ' The save asks first and reports after; both texts must appear in this order
                   ' and only once each.
                   Assert.Equal({"Are U Sure Want To Insert", "Record Is Successfully Inserted !!"}, Answering(Sub() f.btnsave1.PerformClick()))
                   ' The same machine again is refused.
                   If f.Gridtxtdispatchseries.TextBox1.Text = "" Then f.Gridtxtdispatchseries.TextBox1.Text = "A"
                   f.GridtxtMachineNo.TextBox1.Text = "D-901"
                   ' With D-901 already in TrnDispatch the save is refused before its question, so
                   ' only the refusal appears.
                   Assert.Equal({"D-901 is Already Dispatch, So You Can't Dispatch Again"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Exactly one row proves the refused second save wrote nothing; CdParty 8001 is the code
        ' expected for STEEL TRADERS.
        Assert.Equal(1, CInt(host.Scalar("select count(*) from TrnDispatch where MachineNo = 'D-901'")))
        Assert.Equal(8001L, CLng(host.Scalar("select CdParty from TrnDispatch where MachineNo = 'D-901'")))
        Assert.Equal(501L, CLng(host.Scalar("select MachineCode from TrnDispatch where MachineNo = 'D-901'")))
        Assert.Equal("BY ROAD", CStr(host.Scalar("select Remarks from TrnDispatch where MachineNo = 'D-901'")))
    End Sub
    <Fact>
    Public Sub Finish_goods_manufacture_stores_the_item_made_and_the_parts_it_used()
        ' GEAR BOX, a finished good of two BOLT M8 and four NUT M8.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 701")) = 0 Then
            ' Item 701 and its MstFGIL rows are added only when absent; both manufacture tests use
            ' the same guarded insert, so whichever runs first creates them.
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve, ItCate) values (701, 'FG701', 'GEAR BOX', 'NOS', 10001, 10001, 10001, 'ITM', 0, '1', 'FINISH GOODS')")
            ' Each '+' row is a part per gear box: two of 501 and four of 502.
            host.Exec("insert into MstFGIL (FGICode, PlusMinus, Qty, CdItem) values (701, '+', 2, 501), (701, '+', 4, 502)")
        End If
        Dim entNo As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_FinishGoodsManufactureEntry)(main, main.FinishGoodsManufactureToolStripMenuItem9)
                   f.gridtxtfgino.TextBox1.Text = "FG701"
                   KeyPress(f.gridtxtfgino.TextBox1, ChrW(13))
                   Assert.Equal("GEAR BOX", f.gridtxtfginame.TextBox1.Text)
                   ' Saving with no quantity is refused with this one message, before any
                   ' question.
                   Assert.Equal({"Please Enter The Qty !!"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.txtqty.Text = "3"
                   ' Enter on the quantity lists the parts, each line's need being quantity times
                   ' its MstFGIL count: 3 x 2 = 6 and 3 x 4 = 12 in column 5.
                   KeyPress(f.txtqty, ChrW(13))
                   ' Three gear boxes take six bolts and twelve nuts; the second line is made eleven.
                   Assert.Equal({"6.00", "12.00"}, {f.MSF.TextMatrix(1, 5), f.MSF.TextMatrix(2, 5)})
                   ' Enter with txtset unchanged accepts the first line's 6, so the 11 typed next
                   ' goes to the second line.
                   KeyPress(f.txtset, ChrW(13))
                   f.txtset.Text = "11"
                   KeyPress(f.txtset, ChrW(13))
                   ' Read before the save so the queries after Ui.Run can find the saved rows.
                   entNo = f.txtcode.Text
                   Assert.Equal({"Are U Sure Want To Insert", "Record Is Successfully Inserted !!"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' The header is stored in TrnMIN with Data 'FGM'; TrnMINL holds the 3 gear boxes received
        ' and TrnFGML the parts used, 6 bolts and the overridden 11 nuts.
        Assert.Equal("FGM", CStr(host.Scalar("select Data from TrnMIN where EntNo = " & entNo)))
        Assert.Equal(3.0, CDbl(host.Scalar("select RecdQty from TrnMINL where CdItem = 701 and EntNo = " & entNo)))
        Assert.Equal(6.0, CDbl(host.Scalar("select Qty from TrnFGML where CdItem = 501 and EntNo = " & entNo)))
        Assert.Equal(11.0, CDbl(host.Scalar("select Qty from TrnFGML where CdItem = 502 and EntNo = " & entNo)))
    End Sub
    <Fact>
    Public Sub Finish_goods_manufacture_saved_before_its_parts_are_listed_stores_nothing()
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 701")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve, ItCate) values (701, 'FG701', 'GEAR BOX', 'NOS', 10001, 10001, 10001, 'ITM', 0, '1', 'FINISH GOODS')")
            host.Exec("insert into MstFGIL (FGICode, PlusMinus, Qty, CdItem) values (701, '+', 2, 501), (701, '+', 4, 502)")
        End If
        Dim entNo As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_FinishGoodsManufactureEntry)(main, main.FinishGoodsManufactureToolStripMenuItem9)
                   f.gridtxtfgino.TextBox1.Text = "FG701"
                   KeyPress(f.gridtxtfgino.TextBox1, ChrW(13))
                   ' The quantity is typed but Enter is not pressed, so no part is listed.
                   f.txtqty.Text = "3"
                   entNo = f.txtcode.Text
                   ' The save asks, then fails with the item-number message because no part lines
                   ' were listed; no success message follows.
                   Assert.Equal({"Are U Sure Want To Insert", "Item No is Not Match With DataBase, So Enter Correct Item No !!"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' No header and no lines under that entry number: the refused save left TrnMIN and TrnMINL
        ' untouched.
        Assert.Equal(0, CInt(host.Scalar("select count(*) from TrnMIN where EntNo = " & entNo)))
        Assert.Equal(0, CInt(host.Scalar("select count(*) from TrnMINL where EntNo = " & entNo)))
    End Sub
    <Fact>
    Public Sub Finish_goods_inward_takes_a_running_jobs_parts_up_to_what_is_pending()
        ' A running machine job (no EndDt) that packs four BOLT M8 and six NUT M8.
        host.Exec("delete from TrnEQP where EntNo = -902; delete from TrnEQPL where EntNo = -902")
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, IsEditDel, Branchno, Data) values (-902, 'F', 902, 'E902', '501', 1, getdate(), 'C', '1', 'EQP')")
        ' Each part row carries its item number in PartNo and the quantity to pack in UQty; UQty 4
        ' and 6 are the pending figures shown in column 10.
        host.Exec("insert into TrnEQPL (EntNo, PartNo, UQty, Data, YesORNo) values (-902, 'I501', 4, 'PAK', 'NO'), (-902, 'I502', 6, 'PAK', 'NO')")
        Dim entNo As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_FinishGoodsInwardEntry)(main, main.FinishGoodsInwardEntryToolStripMenuItem)
                   f.gridtxtFGNo.TextBox1.Text = "F-902"
                   ' Leaving the number, not Enter, is what loads the job's parts into MSF.
                   Raise(f.gridtxtFGNo, "OnLeave", EventArgs.Empty)
                   Assert.Equal({"4", "6"}, {f.MSF.TextMatrix(1, 10), f.MSF.TextMatrix(2, 10)})
                   f.txtchlnno.Text = "CH-1"
                   f.txtpackno.Text = "P-1"
                   KeyPress(f.txtpackno, ChrW(13))
                   ' More than is pending is refused.
                   f.Txtset.Text = "9"
                   ' 9 is above line one's pending 4, so it is refused and line one still takes
                   ' the next figure.
                   Assert.Equal({"Please Enter Inward Qty. Is Less Then The Pending Qty."}, Answering(Sub() KeyPress(f.Txtset, ChrW(13))))
                   f.Txtset.Text = "3"
                   KeyPress(f.Txtset, ChrW(13))
                   f.Txtset.Text = "5"
                   ' 3 went to BOLT M8 and 5 to NUT M8, both within their pending 4 and 6.
                   KeyPress(f.Txtset, ChrW(13))
                   f.GridtxtInwBy.TextBox1.Text = "RAM"
                   ' Read before saving so the database checks after Ui.Run can find this entry.
                   entNo = f.txtfgicode.Text
                   Assert.Equal({"Are U Sure Want To Insert", "Record Is Successfully Inserted !!"}, Answering(Sub() f.btnsave1.PerformClick()))
                   ' What is inwarded is no longer pending.
                   f.gridtxtFGNo.TextBox1.Text = "F-902"
                   Raise(f.gridtxtFGNo, "OnLeave", EventArgs.Empty)
                   ' Pending is now UQty less what was inwarded: 4 - 3 = 1 and 6 - 5 = 1.
                   Assert.Equal({"1", "1"}, {f.MSF.TextMatrix(1, 10), f.MSF.TextMatrix(2, 10)})
                   f.Close()
                   LogOff(main)
               End Sub)
        ' The header keeps the machine number as typed, F-902, and each line the quantity inwarded
        ' for its item.
        Assert.Equal("F-902", CStr(host.Scalar("select EQPNo from TrnFGIInward where Entno = " & entNo)))
        Assert.Equal(3.0, CDbl(host.Scalar("select InwQty from TrnFGIInwardL where CdItem = 501 and EntNo = " & entNo)))
        Assert.Equal(5.0, CDbl(host.Scalar("select InwQty from TrnFGIInwardL where CdItem = 502 and EntNo = " & entNo)))
    End Sub
    <Fact>
    Public Sub Finish_goods_inward_opened_for_editing_keeps_each_parts_flag_and_pending()
        ' A running job packing four BOLT M8 (NO) and six NUT M8 (YES), with an inward of three and five saved.
        host.Exec("delete from TrnEQP where EntNo = -905; delete from TrnEQPL where EntNo = -905; delete from TrnFGIInward where Entno = 9905; delete from TrnFGIInwardL where EntNo = 9905")
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, IsEditDel, Branchno, Data) values (-905, 'F', 905, 'E905', '501', 1, getdate(), 'C', '1', 'EQP')")
        host.Exec("insert into TrnEQPL (EntNo, PartNo, UQty, Data, YesORNo) values (-905, 'I501', 4, 'PAK', 'NO'), (-905, 'I502', 6, 'PAK', 'YES')")
        ' The saved lines hold ReqQty 4 and 6 and InwQty 3 and 5, with YesOrNo matching each
        ' part's flag in TrnEQPL.
        host.Exec("insert into TrnFGIInwardL (EntNo, CdItem, ReqQty, InwQty, YesOrNo) values (9905, 501, 4, 3, 'NO'), (9905, 502, 6, 5, 'YES')")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' The header is written after LogIn, carrying branchno and today's date; the
                   ' search below finds it by F-905.
                   host.Exec("insert into TrnFGIInward (Entno, EQPNo, InwDate, ChallanNo, PackingNo, InwBy, IsEditDel, Data, Branchno) values (9905, 'F-905', @p0, 'CH-5', 'P-5', '1', 'C', 'INW', @p1)", Date.Today, branchno)
                   Dim f = Open(Of Frm_FinishGoodsInwardEntry)(main, main.FinishGoodsInwardEntryToolStripMenuItem)
                   ' The search panel is opened, filtered to F-905 and run; row 1 of MSF2 is its
                   ' first result.
                   f.btnsearch1.PerformClick()
                   f.Gridtxtsrcheqpno.TextBox1.Text = "F-905"
                   f.btnfind1.PerformClick()
                   f.MSF2.Focus()
                   f.MSF2.Row = 1 : f.MSF2.Col = 1
                   ' MSF2 holds a DataGridView; double-clicking it with row 1 selected opens that
                   ' inward for editing.
                   Raise(f.MSF2.Controls.OfType(Of DataGridView)().First(), "OnDoubleClick", EventArgs.Empty)
                   ' Each part keeps its own flag, and pending is what was left before this entry.
                   Assert.Equal({"NO", "YES"}, {f.MSF.TextMatrix(1, 16), f.MSF.TextMatrix(2, 16)})
                   ' Worked: this entry's own inward is not subtracted, so pending reads 4 and 6
                   ' rather than 4 - 3 = 1 and 6 - 5 = 1.
                   Assert.Equal({"4", "6"}, {f.MSF.TextMatrix(1, 10), f.MSF.TextMatrix(2, 10)})
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Physical_dispatch_sends_what_was_inwarded_and_marks_the_lines_sent_in_full()
        ' A finished PUMP SET job that packs two BOLT M8 and four NUT M8, of which two and three were inwarded.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        ' Every row this test writes under -903 or P-903 is cleared first so a rerun starts the
        ' same.
        host.Exec("delete from TrnEQP where EntNo = -903; delete from TrnEQPL where EntNo = -903; delete from TrnFGIInward where Entno = -903; delete from TrnFGIInwardL where EntNo = -903; delete from TrnPhysicalDispatch where DispatchNo = 'P-903'")
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, EndDt, IsEditDel, Branchno, Data) values (-903, 'P', 903, 'E903', '601', 1, getdate(), getdate(), 'C', '1', 'EQP')")
        host.Exec("insert into TrnEQPL (EntNo, ItemCode, PartNo, UQty, Data, YesORNo) values (-903, 501, 'I501', 2, 'PAK', 'NO'), (-903, 502, 'I502', 4, 'PAK', 'NO')")
        host.Exec("insert into TrnFGIInward (Entno, EQPNo, IsEditDel, Data, Branchno) values (-903, 'P-903', 'C', 'INW', '1')")
        ' InwQty 2 and 3 against ReqQty 2 and 4: what can be dispatched is what came in, shown as
        ' 2.00 and 3.00 in column 11.
        host.Exec("insert into TrnFGIInwardL (EntNo, CdItem, ReqQty, InwQty) values (-903, 501, 2, 2), (-903, 502, 4, 3)")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_PhysicalDispatchMachine)(main, main.PhysicalDispatchMachineToolStripMenuItem)
                   f.GridtxtdispatchPartyNm.TextBox1.Text = "STEEL TRADERS"
                   f.Gridtxtdispatchno.TextBox1.Text = "P-903"
                   ' Leaving the dispatch number loads the job's lines; column 11 holds the
                   ' pending quantity.
                   Raise(f.Gridtxtdispatchno, "OnLeave", EventArgs.Empty)
                   Assert.Equal({"2.00", "3.00"}, {f.MSF.TextMatrix(1, 11), f.MSF.TextMatrix(2, 11)})
                   f.txttranspoternm.Text = "FAST CARRIERS"
                   f.txttruckno.Text = "GJ-1"
                   f.txtdrivernm.Text = "SHYAM"
                   f.txtcontactno.Text = "98250"
                   KeyPress(f.txtcontactno, ChrW(13))
                   ' More than was inwarded is refused.
                   f.Txtset.Text = "5"
                   ' 5 is above line one's 2.00 pending, so it is refused and line one still takes
                   ' the next figure.
                   Assert.Equal({"Qty Must Be Less Then The Pending Qty."}, Answering(Sub() KeyPress(f.Txtset, ChrW(13))))
                   f.Txtset.Text = "2"
                   KeyPress(f.Txtset, ChrW(13))
                   f.Txtset.Text = "3"
                   ' 2 and 3 send all that was inwarded of each item.
                   KeyPress(f.Txtset, ChrW(13))
                   Assert.Equal({"Are U Sure Want To Insert", "Record Is Successfully Inserted !!"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' CdParty 8001 is the code expected for STEEL TRADERS, as in the dispatch test.
        Assert.Equal(8001L, CLng(host.Scalar("select CdParty from TrnPhysicalDispatch where DispatchNo = 'P-903'")))
        ' Format template: {0} is the column and {1} the item, read from the line under the header
        ' for P-903.
        Dim lines As String = "select {0} from TrnPhysicalDispatchL where EntNo = (select EntNo from TrnPhysicalDispatch where DispatchNo = 'P-903') and CdItem = {1}"
        Assert.Equal(2.0, CDbl(host.Scalar(String.Format(lines, "Qty", 501))))
        ' DispStatus compares against the job's need, not what came in: 2 of ReqQty 2 is YES, but
        ' 3 of ReqQty 4 is NO though all 3 inwarded were sent.
        Assert.Equal("YES", CStr(host.Scalar(String.Format(lines, "DispStatus", 501))))
        Assert.Equal(3.0, CDbl(host.Scalar(String.Format(lines, "Qty", 502))))
        Assert.Equal("NO", CStr(host.Scalar(String.Format(lines, "DispStatus", 502))))
    End Sub
    <Fact>
    Public Sub Physical_dispatch_answered_No_saves_nothing_and_keeps_the_entry()
        ' A finished PUMP SET job that packs two BOLT M8, both inwarded.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        ' Every row this test writes under -906 or P-906 is cleared first.
        host.Exec("delete from TrnEQP where EntNo = -906; delete from TrnEQPL where EntNo = -906; delete from TrnFGIInward where Entno = -906; delete from TrnFGIInwardL where EntNo = -906; delete from TrnPhysicalDispatch where DispatchNo = 'P-906'")
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, EndDt, IsEditDel, Branchno, Data) values (-906, 'P', 906, 'E906', '601', 1, getdate(), getdate(), 'C', '1', 'EQP')")
        host.Exec("insert into TrnEQPL (EntNo, ItemCode, PartNo, UQty, Data, YesORNo) values (-906, 501, 'I501', 2, 'PAK', 'NO')")
        host.Exec("insert into TrnFGIInward (Entno, EQPNo, IsEditDel, Data, Branchno) values (-906, 'P-906', 'C', 'INW', '1')")
        host.Exec("insert into TrnFGIInwardL (EntNo, CdItem, ReqQty, InwQty) values (-906, 501, 2, 2)")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_PhysicalDispatchMachine)(main, main.PhysicalDispatchMachineToolStripMenuItem)
                   f.GridtxtdispatchPartyNm.TextBox1.Text = "STEEL TRADERS"
                   f.Gridtxtdispatchno.TextBox1.Text = "P-906"
                   Raise(f.Gridtxtdispatchno, "OnLeave", EventArgs.Empty)
                   f.txttranspoternm.Text = "FAST CARRIERS"
                   f.txttruckno.Text = "GJ-1"
                   f.txtdrivernm.Text = "SHYAM"
                   f.txtcontactno.Text = "98250"
                   KeyPress(f.txtcontactno, ChrW(13))
                   f.Txtset.Text = "2"
                   KeyPress(f.Txtset, ChrW(13))
                   ' No to the question: nothing is reported saved and the entry stays on the screen.
                   Assert.Equal({"Are U Sure Want To Insert"}, Answering(Sub() f.btnsave1.PerformClick(), "No", "OK"))
                   ' The dispatch number and the line's typed 2.00 in column 13 are still on the
                   ' form, so the No cleared nothing.
                   Assert.Equal("P-906", f.Gridtxtdispatchno.TextBox1.Text)
                   Assert.Equal("2.00", f.MSF.TextMatrix(1, 13))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' No header row for P-906 exists after the No.
        Assert.Equal(0, CInt(host.Scalar("select count(*) from TrnPhysicalDispatch where DispatchNo = 'P-906'")))
    End Sub
    <Fact>
    Public Sub Physical_dispatch_opened_again_counts_a_machine_issue_once_in_what_came_in()
        ' A finished PUMP SET job packing four BOLT M8: two inwarded, one more issued to the machine, one already dispatched.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        ' Every table this test writes under -907 is cleared first, including the issue rows the
        ' Finally also removes.
        host.Exec("delete from TrnEQP where EntNo = -907; delete from TrnEQPL where EntNo = -907; delete from TrnFGIInward where Entno = -907; delete from TrnFGIInwardL where EntNo = -907; " &
                  "delete from TrnIssue where EntNo = -907; delete from TrnSubIssueL where EntNo = -907; delete from TrnPhysicalDispatch where EntNo = -907; delete from TrnPhysicalDispatchL where EntNo = -907")
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, EndDt, IsEditDel, Branchno, Data) values (-907, 'P', 907, 'E907', '601', 1, getdate(), getdate(), 'C', '1', 'EQP')")
        host.Exec("insert into TrnEQPL (EntNo, ItemCode, PartNo, UQty, Data, YesORNo) values (-907, 501, 'I501', 4, 'PAK', 'NO')")
        host.Exec("insert into TrnFGIInward (Entno, EQPNo, IsEditDel, Data, Branchno) values (-907, 'P-907', 'C', 'INW', '1')")
        ' Only 2 of the 4 needed came in through the inward.
        host.Exec("insert into TrnFGIInwardL (EntNo, CdItem, ReqQty, InwQty) values (-907, 501, 4, 2)")
        ' This issue line ties to P-907 through the TrnIssue header written after LogIn, whose
        ' MachineId is P-907.
        host.Exec("insert into TrnSubIssueL (EntNo, CdItem, Issue, PQty, Rate) values (-907, 501, 1, 1, 10)")
        ' An earlier dispatch line of 1 under entry -907, whose header is written later with
        ' DispatchNo P-907.
        host.Exec("insert into TrnPhysicalDispatchL (EntNo, CdItem, ReqQty, PendQty, Qty, DispStatus, Weight) values (-907, 501, 4, 3, 1, 'NO', 0)")
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       ' Written after LogIn with branchno, and removed in the Finally even if an
                       ' assertion fails.
                       host.Exec("insert into TrnIssue (EntNo, MachineId, IssueTyp, IsEditDel, Branchno) values (-907, 'P-907', 'MACH', 'C', @p0)", branchno)
                       host.Exec("insert into TrnPhysicalDispatch (EntNo, Series, PhysicalDispNo, physicalDispDt, DispatchNo, CdDispatch, TranspoterNm, TruckNo, DriverName, ContactNo, IsEditDel, Data, Branchno, CdParty) " &
                                 "values (-907, 'A', 907, getdate(), 'P-907', 601, 'FAST CARRIERS', 'GJ-1', 'SHYAM', '98250', 'C', 'PDP', @p0, 8001)", branchno)
                       Dim f = Open(Of Frm_PhysicalDispatchMachine)(main, main.PhysicalDispatchMachineToolStripMenuItem)
                       f.GridtxtdispatchPartyNm.TextBox1.Text = "STEEL TRADERS"
                       f.Gridtxtdispatchno.TextBox1.Text = "P-907"
                       ' Leaving the number raises no message, unlike P-908, which is refused for
                       ' being sent in full.
                       Assert.Empty(Answering(Sub() Raise(f.Gridtxtdispatchno, "OnLeave", EventArgs.Empty)))
                       ' Two inwarded and one issued came in; with one dispatched, two are pending.
                       Assert.Equal({"3.00", "2.00"}, {f.MSF.TextMatrix(1, 10), f.MSF.TextMatrix(1, 11)})
                       f.Close()
                       LogOff(main)
                   End Sub)
        Finally
            ' The issue would count in the stock of BOLT M8 that other tests work out.
            host.Exec("delete from TrnSubIssueL where EntNo = -907; delete from TrnIssue where EntNo = -907")
        End Try
    End Sub
    <Fact>
    Public Sub Physical_dispatch_of_a_machine_sent_in_full_is_refused_on_its_number()
        ' A finished PUMP SET job whose two BOLT M8 were both dispatched.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        ' Every row this test writes under -908 is cleared first.
        host.Exec("delete from TrnEQP where EntNo = -908; delete from TrnEQPL where EntNo = -908; delete from TrnFGIInward where Entno = -908; delete from TrnFGIInwardL where EntNo = -908; " &
                  "delete from TrnPhysicalDispatch where EntNo = -908; delete from TrnPhysicalDispatchL where EntNo = -908")
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, EndDt, IsEditDel, Branchno, Data) values (-908, 'P', 908, 'E908', '601', 1, getdate(), getdate(), 'C', '1', 'EQP')")
        host.Exec("insert into TrnEQPL (EntNo, ItemCode, PartNo, UQty, Data, YesORNo) values (-908, 501, 'I501', 2, 'PAK', 'NO')")
        host.Exec("insert into TrnFGIInward (Entno, EQPNo, IsEditDel, Data, Branchno) values (-908, 'P-908', 'C', 'INW', '1')")
        host.Exec("insert into TrnFGIInwardL (EntNo, CdItem, ReqQty, InwQty) values (-908, 501, 2, 2)")
        ' The one line is dispatched in full: Qty 2 of ReqQty 2 with DispStatus YES.
        host.Exec("insert into TrnPhysicalDispatchL (EntNo, CdItem, ReqQty, PendQty, Qty, DispStatus, Weight) values (-908, 501, 2, 2, 2, 'YES', 0)")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   host.Exec("insert into TrnPhysicalDispatch (EntNo, Series, PhysicalDispNo, physicalDispDt, DispatchNo, CdDispatch, TranspoterNm, TruckNo, DriverName, ContactNo, IsEditDel, Data, Branchno, CdParty) " &
                             "values (-908, 'A', 908, getdate(), 'P-908', 601, 'FAST CARRIERS', 'GJ-1', 'SHYAM', '98250', 'C', 'PDP', @p0, 8001)", branchno)
                   Dim f = Open(Of Frm_PhysicalDispatchMachine)(main, main.PhysicalDispatchMachineToolStripMenuItem)
                   f.GridtxtdispatchPartyNm.TextBox1.Text = "STEEL TRADERS"
                   f.Gridtxtdispatchno.TextBox1.Text = "P-908"
                   ' With every line YES the number is refused on leaving, and the field is then
                   ' cleared so no line is loaded.
                   Assert.Equal({"All Item Is Dispatch of 'P-908', So You Can't Dispatch More Item"}, Answering(Sub() Raise(f.Gridtxtdispatchno, "OnLeave", EventArgs.Empty)))
                   Assert.Equal("", f.Gridtxtdispatchno.TextBox1.Text)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Physical_dispatch_opened_from_the_search_after_its_party_is_gone_loads_nothing()
        ' A dispatch to GONE BUYERS, listed in the search; the party is then removed from the ledger.
        host.Exec("delete from MstLedger where CdLed = 8910; delete from TrnPhysicalDispatch where EntNo = -910")
        host.Exec("insert into MstLedger (LedNmE, CdLed, Approve, TableName, Deactive, AccTy, Other5) values ('GONE BUYERS', 8910, '1', 'Ledger', 'N', 'SD', '')")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   host.Exec("insert into TrnPhysicalDispatch (EntNo, Series, PhysicalDispNo, physicalDispDt, DispatchNo, CdDispatch, TranspoterNm, TruckNo, DriverName, ContactNo, IsEditDel, Data, Branchno, CdParty) " &
                             "values (-910, 'A', 910, @p1, 'P-910', 601, 'FAST CARRIERS', 'GJ-1', 'SHYAM', '98250', 'C', 'PDP', @p0, 8910)", branchno, Date.Today)
                   Dim f = Open(Of Frm_PhysicalDispatchMachine)(main, main.PhysicalDispatchMachineToolStripMenuItem)
                   f.btnsearch1.PerformClick()
                   f.Gridtxtdspno.TextBox1.Text = "P-910"
                   f.btnfind1.PerformClick()
                   ' The party is removed only after btnfind1 has filled MSFSearch, so the result
                   ' row is on screen but its party no longer exists.
                   host.Exec("delete from MstLedger where CdLed = 8910")
                   f.MSFSearch.Focus()
                   f.MSFSearch.Row = 1 : f.MSFSearch.Col = 1
                   ' The entry is not loaded, and nothing goes on to check or fill a machine.
                   Assert.Equal({"Record Not Fetch !!"}, Answering(Sub() Raise(f.MSFSearch.Controls.OfType(Of DataGridView)().First(), "OnDoubleClick", EventArgs.Empty)))
                   ' Nothing is loaded: the dispatch number stays blank.
                   Assert.Equal("", f.Gridtxtdispatchno.TextBox1.Text)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Physical_dispatch_slip_of_thirty_six_lines_prints_both_copies_whole()
        ' The second argument is rooted, so Path.Combine returns it unchanged and AppDir plays no
        ' part: the slip is read from C:\Temp1.
        Dim printed As String = IO.Path.Combine(host.AppDir, "C:\Temp1\Dispatch Detail.txt")
        ' A finished PUMP SET job whose dispatch to PUMP BUYERS lists thirty-six lines of one SPRING S9 of 0.5 KG each.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        host.Exec("delete from MstItm where CdItem = 961; delete from MstLedger where CdLed = 8961; delete from TrnEQP where EntNo = -909; delete from TrnFGIInward where Entno = -909; delete from TrnFGIInwardL where EntNo = -909; " &
                  "delete from TrnPhysicalDispatch where EntNo = -909; delete from TrnPhysicalDispatchL where EntNo = -909")
        ' SPRING S9 weighs 0.5 per unit in ItWeight.
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve, DrawingNo, ItWeight) values (961, 'I961', 'SPRING S9', 'NOS', 10001, 10001, 10001, 'ITM', 0, '1', 'D961', 0.5)")
        host.Exec("insert into MstLedger (LedNmE, CdLed, Approve, TableName, Deactive, AccTy, Other5, Address1, Address2, City) values ('PUMP BUYERS', 8961, '1', 'Ledger', 'N', 'SD', '', 'MAIN ROAD', 'NEAR GATE', 'SURAT')")
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, EndDt, IsEditDel, Branchno, Data) values (-909, 'P', 909, 'E909', '601', 1, getdate(), getdate(), 'C', '1', 'EQP')")
        host.Exec("insert into TrnFGIInward (Entno, EQPNo, IsEditDel, Data, Branchno) values (-909, 'P-909', 'C', 'INW', '1')")
        host.Exec("insert into TrnFGIInwardL (EntNo, CdItem, ReqQty, InwQty) values (-909, 961, 36, 36)")
        ' Thirty-six lines of Qty 1 and Weight 0.5, each YES; their weights sum to 36 x 0.5 =
        ' 18.00.
        For k = 1 To 36
            host.Exec("insert into TrnPhysicalDispatchL (EntNo, CdItem, ReqQty, PendQty, Qty, DispStatus, Weight) values (-909, 961, 1, 1, 1, 'YES', 0.5)")
        Next
        Dim said As New List(Of String)
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       host.Exec("insert into TrnPhysicalDispatch (EntNo, Series, PhysicalDispNo, physicalDispDt, DispatchNo, CdDispatch, TranspoterNm, TruckNo, DriverName, ContactNo, IsEditDel, Data, Branchno, CdParty) " &
                                 "values (-909, 'A', 909, @p1, 'P-909', 601, 'FAST CARRIERS', 'GJ-1', 'SHYAM', '98250', 'C', 'PDP', @p0, 8961)", branchno, Date.Today)
                       ' Any slip from an earlier run is removed, so the existence check below
                       ' proves this print wrote it.
                       IO.File.Delete(printed)
                       Dim f = Open(Of Frm_PhysicalDispatchMachine)(main, main.PhysicalDispatchMachineToolStripMenuItem)
                       f.btnsearch1.PerformClick()
                       f.Gridtxtdspno.TextBox1.Text = "P-909"
                       f.btnfind1.PerformClick()
                       f.MSFSearch.Focus()
                       f.MSFSearch.Row = 1 : f.MSFSearch.Col = 1
                       Raise(f.MSFSearch.Controls.OfType(Of DataGridView)().First(), "OnDoubleClick", EventArgs.Empty)
                       ' Double-clicking the first search result loads P-909 with SPRING S9 in row
                       ' 1.
                       Assert.Equal({"P-909", "SPRING S9"}, {f.Gridtxtdispatchno.TextBox1.Text, f.MSF.TextMatrix(1, 5)})
                       ' Two copies are asked for, so each marker below must appear exactly twice.
                       f.cmbprint.Text = "2"
                       ' The slip goes to dpnt.exe, which is not here: its failure is the one message.
                       said.AddRange(Answering(Sub() f.btnprint1.PerformClick(), "OK"))
                       f.Close()
                       LogOff(main)
                   End Sub)
        Finally
            ' Item 961 and party 8961 are removed even if the run fails; the job, inward and
            ' dispatch rows stay until the next run deletes them.
            host.Exec("delete from MstItm where CdItem = 961; delete from MstLedger where CdLed = 8961")
        End Try
        ' On failure the messages shown during the print are joined into the assertion text.
        Assert.True(IO.File.Exists(printed), String.Join(" | ", said))
        Dim text As String = IO.File.ReadAllText(printed)
        ' Each copy breaks its page once and ends with its total of 36 x 0.5 and the signatures.
        Assert.Equal(2, text.Split({"Contd..."}, StringSplitOptions.None).Length - 1)
        Assert.Equal(2, text.Split({"Total Weight        18.00"}, StringSplitOptions.None).Length - 1)
        Assert.Equal(2, text.Split({"(Authorised Sign.)"}, StringSplitOptions.None).Length - 1)
        ' The line moved to the new page lines up with the others.
        Dim lines = text.Split({vbLf}, StringSplitOptions.None).Where(Function(l) l.Contains("SPRING S9")).Select(Function(l) l.Substring(4).TrimEnd()).ToList()
        ' 36 lines per copy x 2 copies = 72.
        Assert.Equal(72, lines.Count)
        Assert.Single(lines.Distinct())
    End Sub
    <Fact>
    Public Sub Scrap_return_takes_no_more_than_the_jobs_steel_still_in_process()
        ' A PUMP SET job packing two SHAFTs of 5 KG of SCRAP STEEL each, with 8 KG issued to it.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 801")) = 0 Then
            ' Both items and the MstFGIL row depend only on 801 being absent, so they are added
            ' together or not at all.
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (801, 'R801', 'SCRAP STEEL', 'KG', 10002, 10001, 10001, 'ITM', 0, '1'), (702, 'FG702', 'SHAFT', 'NOS', 10001, 10001, 10001, 'ITM', 0, '1')")
            host.Exec("insert into MstFGIL (FGICode, PlusMinus, Qty, CdItem) values (702, '+', 5, 801)")
        End If
        ' Every row this test writes under -904 or S-904 is cleared first so a rerun starts the
        ' same.
        host.Exec("delete from TrnEQP where EntNo = -904; delete from TrnEQPL where EntNo = -904; delete from TrnIssue where EntNo = -904; delete from TrnIssueL where EntNo = -904; delete from TrnSubIssueL where EntNo = -904; delete from TrnScrapReturn where EQPNo = 'S-904'")
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, IsEditDel, Branchno, Data) values (-904, 'S', 904, 'E904', '601', 1, getdate(), 'C', '1', 'EQP')")
        host.Exec("insert into TrnEQPL (EntNo, ItemCode, PartNo, UQty, Data, YesORNo) values (-904, 702, 'FG702', 2, 'PAK', 'NO')")
        host.Exec("insert into TrnIssue (EntNo, MachineId, IssueTyp, IsEditDel, Branchno) values (-904, 'S-904', 'MACH', 'C', '1')")
        ' 8 KG of 801 issued to S-904, once in TrnIssueL as IssueQty and once in TrnSubIssueL as
        ' Issue at rate 50.
        host.Exec("insert into TrnIssueL (EntNo, CdItem, IssueQty) values (-904, 801, 8)")
        host.Exec("insert into TrnSubIssueL (EntNo, CdItem, Issue, Rate) values (-904, 801, 8, 50)")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' The job and its issue get the branchno current after LogIn.
                   host.Exec("update TrnEQP set Branchno = @p0 where EntNo = -904", branchno)
                   host.Exec("update TrnIssue set Branchno = @p0 where EntNo = -904", branchno)
                   Dim f = Open(Of Frm_ScrapMaterialReturn)(main, main.ScrapMaterialReturnToolStripMenuItem)
                   ' Enter in the empty date takes the server's date.
                   MaskedKeyPress(f.mtbscrapretdate, ChrW(13))
                   If f.Gridtxtscrapseries.TextBox1.Text = "" Then f.Gridtxtscrapseries.TextBox1.Text = "A"
                   f.GridtxtEQPNo.TextBox1.Text = "S-904"
                   KeyPress(f.GridtxtEQPNo.TextBox1, ChrW(13))
                   Assert.Equal("PUMP SET", f.GridtxtEQPName.TextBox1.Text)
                   ' In process shows the 8 KG issued, not the 2 x 5 = 10 KG the shafts would
                   ' need.
                   Assert.Equal(8.0, CDbl(f.txtInProcessQty.Text))
                   f.txtkg.Text = "9"
                   ' 9 is above the 8 in process, so Enter refuses it.
                   Assert.Equal({"Please Enter The Qty Less Than Equal To In Process Qty"}, Answering(Sub() KeyPress(f.txtkg, ChrW(13))))
                   ' 3 is typed without Enter; the save takes it as typed.
                   f.txtkg.Text = "3"
                   f.GridtxtReceivedBy.TextBox1.Text = "RAM"
                   f.GridtxtEntryBy.TextBox1.Text = "RAM"
                   Assert.Equal({"Are U Sure Want To Insert", "Record Is Successfully Inserted !!"}, Answering(Sub() f.btnsave1.PerformClick()))
                   ' What is returned leaves the job.
                   f.GridtxtEQPNo.TextBox1.Text = "S-904"
                   KeyPress(f.GridtxtEQPNo.TextBox1, ChrW(13))
                   ' Worked: 8 issued less 3 returned leaves 5 in process.
                   Assert.Equal(5.0, CDbl(f.txtInProcessQty.Text))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Only the return with IsEditDel 'C' for S-904 is read, and it must hold 3 KG.
        Assert.Equal(3.0, CDbl(host.Scalar("select KG from TrnScrapReturn where IsEditDel = 'C' and EQPNo = 'S-904'")))
    End Sub
End Class
