' Exercises three production forms end to end: the bill-to-bill opening import from an Excel
' sheet, the chips discount entry and the in-process report for an equipment job. WriteSheet
' builds the sheets with Excel interop, the forms are driven through the main window's menu items,
' and results are checked afterwards in the database or in the HTML file the report writes. The
' constructor calls Stores.Items with the host before each test. The chips test switches a
' property on inside Try and back off in Finally, so the other tests see it off.
Imports Inventory
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>The production and opening work: bill-to-bill opening from a sheet, chips discount.</summary>
<Collection("Inventory")>
Public Class ProductionTests
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
        ' Called from the constructor, so it runs before every test, since xUnit builds a new
        ' instance of the class for each one.
        Stores.Items(host)
    End Sub

    ''' <summary>A sheet as the opening reads it: from row 3, date, party, invoice number (column 3) and amount (column 11).</summary>
    Private Shared Sub WriteSheet(path As String, ParamArray rows()() As Object)
        ' A new Excel instance per call, closed with Quit once the workbook is saved.
        Dim app As New Excel.Application
        Dim book = app.Workbooks.Add()
        Dim sheet As Excel.Worksheet = book.Worksheets(1)
        For i = 0 To rows.Length - 1
            ' Input row i lands on sheet row i + 3, so the first row goes to row 3 and the third
            ' to row 5; columns 4 to 10 stay empty.
            sheet.Cells(i + 3, 1).Value = rows(i)(0)
            sheet.Cells(i + 3, 2).Value = rows(i)(1)
            sheet.Cells(i + 3, 3).Value = rows(i)(2)
            sheet.Cells(i + 3, 11).Value = rows(i)(3)
        Next
        book.SaveAs(path)
        app.Quit()
    End Sub

    <Fact>
    Public Sub Bill_to_bill_opening_checks_the_parties_then_imports_the_bills_and_opening_balances()
        ' A fresh file name per run, so no run reads another's sheet; it is deleted once the UI
        ' run is over.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "opening-" & Guid.NewGuid().ToString("N") & ".xls")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_BillToBillOpening)(main, main.BillToBillOpening)
                   ' A party that no ledger has is refused.
                   WriteSheet(path, {#3/1/2012#, "STEEL TRADERS", 101, 500}, {#3/2/2012#, "NO SUCH PARTY", 102, 300})
                   f.TextBox1.Text = path
                   Assert.Equal({"Please Check xls File"}, Answering(Sub() f.Button1.PerformClick()))
                   ' Only known parties this time: STEEL TRADERS twice (500 and 200) and IRON
                   ' HOUSE once (300).
                   WriteSheet(path, {#3/1/2012#, "STEEL TRADERS", 101, 500}, {#3/2/2012#, "IRON HOUSE", 102, 300}, {#3/3/2012#, "STEEL TRADERS", 103, 200})
                   ' The button is pressed twice on the same sheet: the first press checks it, the
                   ' second inserts the bills.
                   Assert.Equal({"Excel is OK"}, Answering(Sub() f.Button1.PerformClick()))
                   Assert.Equal({"Data Inserted Successfully....."}, Answering(Sub() f.Button1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        IO.File.Delete(path)
        ' All three bills as openings: 500 + 300 + 200 = 1000.
        Assert.Equal(1000.0, CDbl(host.Scalar("select sum(Ta15) from TrnPur where Oth1 = 'XlsOPN' and IsEditDel = 'C'")))
        ' Opening credits by party account: 8001 gets 500 + 200 = 700, and 8002 gets the 300, as
        ' the next check shows.
        Assert.Equal(700.0, CDbl(host.Scalar("select sum(CrAmt) from TrnLedger where LedDesc = 'Opn..' and CdAcc = 8001")))
        Assert.Equal(300.0, CDbl(host.Scalar("select sum(CrAmt) from TrnLedger where LedDesc = 'Opn..' and CdAcc = 8002")))
    End Sub

    <Fact>
    Public Sub Chips_discount_marks_the_suppliers_receipts_of_the_item()
        ' Counted beforehand, so exactly one new TrnChipsDisc row is expected.
        Dim before As Integer = CInt(host.Scalar("select count(*) from TrnChipsDisc"))
        ' Turns the CHIPS_DISC ISSUE property on for this test only; the Finally sets it back to 0
        ' even when an assertion fails.
        host.Exec("update MstProperty set ProValN = 1 where ProForm = 'CHIPS_DISC' and ProNm = 'ISSUE'")
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       ' A receipt chain is entered first, so that the supplier has receipt lines
                       ' of the item for the discount to mark.
                       Entries.Received(main)
                       Dim f = Open(Of Frm_ChipsDisEntry)(main, main.ChipsDiscToolStripMenuItem)
                       f.gridtxtPartnm.TextBox1.Text = "STEEL TRADERS"
                       ' Enter checks the whole entry.
                       Assert.Equal({"Please Enter Item Name"}, Answering(Sub() KeyPress(f.gridtxtPartnm.TextBox1, ChrW(13))))
                       f.gridtxtitemnm.TextBox1.Text = "NUT M8"
                       f.TxtAmt.Text = "2.5"
                       ' With the item and the amount 2.5 filled in, the save goes through.
                       Assert.Equal({"Data Is Inserted Sucessfully"}, Answering(Sub() f.btnsave1.PerformClick()))
                       f.Close()
                       LogOff(main)
                   End Sub)
        Finally
            host.Exec("update MstProperty set ProValN = 0 where ProForm = 'CHIPS_DISC' and ProNm = 'ISSUE'")
        End Try
        Assert.Equal(before + 1, CInt(host.Scalar("select count(*) from TrnChipsDisc")))
        ' The newest entry is for NUT M8, stored as item 502.
        Assert.Equal(502L, CLng(host.Scalar("select CdItem from TrnChipsDisc where EntNo = (select max(EntNo) from TrnChipsDisc)")))
        Assert.Equal(2.5, CDbl(host.Scalar("select max(Chips_Disc) from TrnMINL where CdItem = 502")))
        ' Item 501 was received too, but none of its lines may take the 2.5: the mark is limited
        ' to the chosen item.
        Assert.Equal(0, CInt(host.Scalar("select count(*) from TrnMINL where CdItem = 501 and Chips_Disc = 2.5")))
    End Sub
    <Fact>
    Public Sub In_process_report_lists_what_an_equipment_job_still_needs()
        ' Item 601 and its part line are added only if missing, so reruns reuse them.
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 601")) = 0 Then
            host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve) values (601, 'E601', 'PUMP SET', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1')")
        End If
        If CInt(host.Scalar("select count(*) from MstEQPL where CdItem = 601 and Data = 'DI'")) = 0 Then
            ' The pump set needs 2 NOS of part I502 per unit, kept as a 'DI' line.
            host.Exec("insert into MstEQPL (CdItem, PartNo, Unit, Qty, Data) values (601, 'I502', 'NOS', 2, 'DI')")
        End If
        Dim html As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim m = Open(Of Frm_ManufacturingEquipmentEntry)(main, main.ToolStripMenuItem4)
                   m.GridtxtEQPNo.TextBox1.Text = "E601"
                   ' Enter on the number and then on the name loads equipment E601 into the entry.
                   KeyPress(m.GridtxtEQPNo.TextBox1, ChrW(13))
                   KeyPress(m.Gridtxtequipmentname.TextBox1, ChrW(13))
                   m.txtqty.Text = "3"
                   ' The job name is the series prefix 'A-' with the document number read before
                   ' saving, the form the report's equipment field expects.
                   Dim job As String = "A-" & m.txtdocno.Text
                   ' Whatever saving shows is answered and left unchecked.
                   Answering(Sub() m.btnsave1.PerformClick())
                   m.Close()
                   Dim f = Open(Of Frm_InProcess)(main, main.MEINPROCESSREPORTToolStripMenuItem)
                   ' Printing with no equipment name is refused, and the message is answered with
                   ' OK.
                   Assert.Equal({"Please Enter The Equipment Name !!"}, Answering(Sub() f.btnprint1.PerformClick(), "OK"))
                   f.GridtxtEqpName.TextBox1.Text = job
                   ' An old report is removed first, so the read below can only see this run's
                   ' file.
                   If IO.File.Exists("C:\temp1\2.html") Then IO.File.Delete("C:\temp1\2.html")
                   Answering(Sub() f.btnprint1.PerformClick(), "OK")
                   ' Browser windows the print opened are closed before the form, and the file is
                   ' read afterwards.
                   For Each br In Application.OpenForms.OfType(Of FrmBrowser)().ToList() : br.Close() : Next
                   f.Close()
                   html = IO.File.ReadAllText("C:\temp1\2.html")
                   LogOff(main)
               End Sub)
        ' Two NUT M8 a pump set, three pump sets.
        Assert.Contains("NUT M8", html)
        ' 2 per set x 3 sets, expected with three decimals.
        Assert.Contains("6.000", html)
    End Sub
End Class
