Imports System.IO
Imports Inventory

''' <summary>Reports opened from the main menu: they fill their work tables and write their output through KS002.</summary>
<Collection("Inventory")>
Public Class ReportTests
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub Account_ledger_summary_lists_each_account_with_its_debits_credits_and_closing_balance()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('LEDGER RPT PARTY', 9801, 0, '1', 'SD', 'Ledger', 'N')")
        host.Exec("insert into TrnLedger (CdAcc, DrAmt, CrAmt, EntNo, Etyp, LedDt, Data) values (9801, 250, 0, 1, 'Sal', @p0, 'SAL'), (9801, 0, 75, 2, 'Rec', @p0, 'REC')", Date.Today)
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_AccountReport)(main, main.AccountLedgerToolStripMenuItem)
                   f.rbdtnsummary.Checked = True
                   f.ComboBox1.Text = "WIN"
                   said.AddRange(Answering(Sub() f.btnprint1.PerformClick(), "OK"))
                   ' The report's preview opens on the file.
                   Assert.True(Global.My.MyProject.Forms.FrmBrowser.Visible)
                   Global.My.MyProject.Forms.FrmBrowser.Close()
                   said.AddRange(Answering(Sub() f.Close(), "OK"))
                   LogOff(main)
               End Sub)
        Assert.Empty(said)
        Dim html As String = File.ReadAllText(Path.Combine(host.AppDir, "C:\temp1\3.html"))
        Assert.Contains("<tr><td>LEDGER RPT PARTY</td><td class=""r"">           0.00</td><td class=""r"">250.00</td><td class=""r"">75.00</td><td class=""r"">         175.00Dr</td></tr>", html)
    End Sub
    <Fact>
    Public Sub Trial_balance_puts_each_account_on_its_debit_or_credit_side()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('TB CASH', 9811, 0, '1', 'CB', 'Ledger', 'N'), ('TB CAPITAL', 9812, 0, '1', 'CA', 'Ledger', 'N')")
        host.Exec("insert into TrnLedger (CdAcc, CdRef, DrAmt, CrAmt, EntNo, Etyp, LedDt, Data) values (9811, 9812, 500, 0, 3, 'JV', @p0, 'JV'), (9812, 9811, 0, 500, 3, 'JV', @p0, 'JV'), (9811, 0, 0, 40, 4, 'Pay', @p0, 'PAY')", Date.Today)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_TrialBalance)(main, main.TrialBalanceToolStripMenuItem)
                   Assert.Equal("WIN", f.ComboBox1.Text)
                   Answering(Sub() f.btnprint1.PerformClick(), "OK")
                   Assert.True(Global.My.MyProject.Forms.FrmBrowser.Visible)
                   Global.My.MyProject.Forms.FrmBrowser.Close()
                   f.Close()
                   LogOff(main)
               End Sub)
        Dim html As String = File.ReadAllText(Path.Combine(host.AppDir, "C:\temp1\3.html"))
        Assert.Contains("<div style=""text-align:center;"">Trial Balance</div>", html)
        Assert.Contains("<tr><td>TB CAPITAL</td><td class=""r"">0.00</td><td class=""r"">500.00</td></tr>", html)
        Assert.Contains("<tr><td>TB CASH</td><td class=""r"">460.00</td><td class=""r"">0.00</td></tr>", html)
    End Sub

    <Fact>
    Public Sub Amounts_in_words_count_crores_lakhs_and_thousands_and_end_with_paise()
        Dim ks As New KS002.Class1
        Assert.Equal("Rupees One Crore Two Lakh Three Thousand Four Hundred Five and Paise Fifty Only", ks.NumToText("10203405.50"))
        Assert.Equal("Rupees Ninety Nine Thousand Nineteen Only", ks.NumToText(99019))
        Assert.Equal("Rupees Zero and Paise Seven Only", ks.NumToText("0.07"))
    End Sub
End Class
