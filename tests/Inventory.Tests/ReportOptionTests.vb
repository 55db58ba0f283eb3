' Checks how option controls on three screens act on one another: the account report's all box and
' its detail and summary choice, the indent register hiding its columns, and the issue screen
' keeping its save-and-print choice between openings. Each test logs in, opens its form through
' the menu item, changes controls, asserts and logs off, all inside Ui.Run.
Imports Inventory

''' <summary>The joined option events of Frm_AccountReport, Frm_IndentReport and Frm_Issue.</summary>
<Collection("Inventory")>
Public Class ReportOptionTests
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub Account_report_all_selects_every_voucher_type_and_summary_drops_the_ledger_choice()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_AccountReport)(main, main.AccountLedgerToolStripMenuItem)
                   ' The five voucher-type boxes that the all box sets and clears together.
                   Dim types = {f.chksaletyp, f.chkpurtyp, f.chkrectyp, f.chkpaytyp, f.chkdedtype}
                   f.chkall.Checked = True
                   Assert.All(types, Sub(c) Assert.True(c.Checked, c.Name))
                   f.chkall.Checked = False
                   Assert.All(types, Sub(c) Assert.False(c.Checked, c.Name))
                   f.rbdtndetail.Checked = True
                   Assert.True(f.chkledger.Enabled)
                   ' Summary both disables the ledger box and clears it, so no ledger choice
                   ' survives into a summary.
                   f.rbdtnsummary.Checked = True
                   Assert.False(f.chkledger.Enabled)
                   Assert.False(f.chkledger.Checked)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Indent_register_hides_the_quantity_and_date_columns()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_IndentReport)(main, main.ToolStripMenuItem6)
                   ' Unchecking first makes checking a real change, so CheckedChanged fires even
                   ' if the button opened already checked.
                   f.rbIndentRegister.Checked = False
                   f.rbIndentRegister.Checked = True
                   Assert.All({f.chkappqty, f.chkrecdqty, f.chkpendqty, f.chkreqdate, f.chkApproveDate}, Sub(c) Assert.False(c.Visible, c.Name))
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Issue_remembers_the_save_and_print_choice()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Issue)(main, main.IssueToolStripMenuItem1)
                   ' Toggling from whatever was stored lets the test hold for either starting
                   ' value.
                   f.chkSavePrint.Checked = Not f.chkSavePrint.Checked
                   Dim chosen As Boolean = f.chkSavePrint.Checked
                   f.Close()
                   f = Open(Of Frm_Issue)(main, main.IssueToolStripMenuItem1)
                   Assert.Equal(chosen, f.chkSavePrint.Checked)
                   ' Sets the choice back to its value before the test, which also checks that a
                   ' second change is remembered.
                   f.chkSavePrint.Checked = Not chosen
                   f.Close()
                   f = Open(Of Frm_Issue)(main, main.IssueToolStripMenuItem1)
                   Assert.Equal(Not chosen, f.chkSavePrint.Checked)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
End Class
