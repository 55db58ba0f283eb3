' Drives the backup screen and the ledger master's transfer and approve screens inside Ui.Run,
' then checks the database through the shared InventoryHost. Each test logs in, opens its form
' from an MDIParent1 menu item, works the controls as a user would, and checks the messages and
' fields shown. It closes the form and logs off before any database assert runs. The ledger tests
' first insert their own accounts with codes 9001, 9002, 9101 and 9102, and the backup test
' restores its file under a second database name to read it back.
Imports System.IO
Imports Inventory

''' <summary>Frm_BackUp's backup button and frm103_LedgerMaster's transfer-account and approve events.</summary>
<Collection("Inventory")>
Public Class BackupAndLedgerTests
    ''' <summary>
    ''' The collection's shared host; every test uses it for AppDir, Exec and Scalar.
    ''' </summary>
    ReadOnly host As InventoryHost

    ''' <summary>
    ''' xUnit passes in the one host of the Inventory collection, so this class shares its database
    ''' with the other classes in that collection.
    ''' </summary>
    Public Sub New(host As InventoryHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub Backup_writes_the_company_database_into_the_chosen_folder()
        Dim dir As String = Path.Combine(host.AppDir, "backup")
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, "Inventory.bak")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_BackUp)(main, main.BackUpToolStripMenuItem)
                   ' Setting Dir1.Path stands in for the user picking a folder; the button writes
                   ' into it.
                   f.Dir1.Path = dir
                   ' The message names the full path, Dir1's folder plus Inventory.bak, which is
                   ' the file the restore below reads.
                   Assert.Equal({"BackUp Completed In " & file}, Messages(Sub() f.btnbackup1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' The backup holds the company: restored under another name, it has the shipped company.
        host.Exec("RESTORE DATABASE InventoryCheck FROM DISK = @p0", file)
        Assert.Equal("Demo Company", CStr(host.Scalar("select CmpNmE from InventoryCheck.dbo.MstCmp")))
    End Sub

    <Fact>
    Public Sub Transfer_account_moves_the_old_accounts_postings_to_the_new_account()
        host.Exec("insert into MstLedger (LedNmE, CdLed, AccNo, Approve, TableName, Deactive) values ('OLD PARTY', 9001, 'A9001', '1', 'Ledger', 'N'), ('NEW PARTY', 9002, 'A9002', '1', 'Ledger', 'N')")
        ' Two postings on 9001, a debit of 150 and a credit of 50.
        host.Exec("insert into TrnLedger (CdAcc, DrAmt, CrAmt, EntNo, Etyp) values (9001, 150, 0, 1, 'PUR'), (9001, 0, 50, 2, 'PAY')")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of frm103_LedgerMaster)(main, main.AccountToolStripMenuItem)
                   ' The transfer panel lies on the Other Detail tab.
                   f.tbc.SelectedTab = f.tbpotherdetail
                   f.BtnTranAcc.PerformClick()
                   Assert.True(f.Panel1.Visible)
                   ' A name that is no account is refused.
                   f.GridtxtoldAccname.TextBox1.Text = "NO SUCH PARTY"
                   Assert.Equal({"Enter Name Is Not Match With DataBase"}, Messages(Sub() KeyPress(f.GridtxtoldAccname.TextBox1, ChrW(13))))
                   ' A refused name fills no code.
                   Assert.Equal("", f.txtoldAcccode.Text)
                   f.GridtxtoldAccname.TextBox1.Text = "OLD PARTY"
                   KeyPress(f.GridtxtoldAccname.TextBox1, ChrW(13))
                   ' Enter on a known name fills its code and account number from MstLedger.
                   Assert.Equal("9001", f.txtoldAcccode.Text)
                   Assert.Equal("A9001", f.GridtxtOldAccno.TextBox1.Text)
                   f.GridtxtnewAccname.TextBox1.Text = "NEW PARTY"
                   KeyPress(f.GridtxtnewAccname.TextBox1, ChrW(13))
                   Assert.Equal("9002", f.txtnewAcccode.Text)
                   Assert.Equal({"Data Transfer Successfully!!"}, Messages(Sub() f.btnsaveitem.PerformClick()))
                   ' A successful save clears the old code.
                   Assert.Equal("", f.txtoldAcccode.Text)
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Counted after the form is closed: 0 left on 9001 and 2 on 9002, so every posting moved,
        ' not just one.
        Assert.Equal(0, CInt(host.Scalar("select count(*) from TrnLedger where CdAcc = 9001")))
        Assert.Equal(2, CInt(host.Scalar("select count(*) from TrnLedger where CdAcc = 9002")))
    End Sub

    <Fact>
    Public Sub Approve_account_lists_the_pending_or_the_approved_accounts_as_chosen()
        ' Approve '0' marks the pending account and '1' the approved one.
        host.Exec("insert into MstLedger (LedNmE, CdLed, Approve, TableName, Deactive) values ('PENDING PARTY', 9101, '0', 'Ledger', 'N'), ('APPROVED PARTY', 9102, '1', 'Ledger', 'N')")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of frm103_LedgerMaster)(main, main.ApproveAccountToolStripMenuItem)
                   ' A function rather than a list, so each call re-reads lboxledger after cmbAPA
                   ' changes.
                   Dim listed = Function() f.lboxledger.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToList()
                   Assert.Contains("PENDING PARTY", listed())
                   Assert.DoesNotContain("APPROVED PARTY", listed())
                   ' Choosing Approved refills the list with the approved accounts in place of the
                   ' pending ones.
                   f.cmbAPA.SelectedItem = "Approved"
                   Assert.Contains("APPROVED PARTY", listed())
                   Assert.DoesNotContain("PENDING PARTY", listed())
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
End Class
