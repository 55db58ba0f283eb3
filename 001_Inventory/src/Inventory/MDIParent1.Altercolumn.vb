' Partial MDI parent form code that works the database schema and hands out codes. Two functions
' read the highest existing group or ledger code and add one to it. One routine changes the type
' or size of many table columns with ALTER TABLE. Three routines build stored procedures by
' assembling their T-SQL text line by line and running it. Everything goes over the shared
' connections cn and cn1 and the shared sql, cmd and dr variables, so each routine overwrites
' whatever an earlier call left in them. None of the schema routines catches errors, so a failing
' statement ends the routine and leaves the earlier statements applied.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form
    Dim MdiMin As Integer = 0
    Dim MdiTit As String = ""
    Dim IsApproveAccount As Boolean = False
    Dim IsApproveItem As Boolean = False
    Dim IsApproveRate As Boolean = False
    Dim m_ChildFormNumber As Integer = 0

    ''' <summary>
    ''' Returns the next group code for a branch. It reads the highest MstGrp code whose value
    ''' divided by 10000 equals the branch and adds one to it. For branch 3 with no such codes the
    ''' result is "30001"; if the highest is 30017 the result is 30018. On any exception the error
    ''' is discarded and the value built so far is returned, which is empty if the query failed.
    ''' </summary>
    Private Function code(ByVal branch) As String
        Dim maincode As String = ""
        Try
            Dim cmd1 As New SqlCommand("select top 1 CdGrp from MstGrp where CdGrp/10000=@branch order by CdGrp desc ", cn)
            cmd1.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            ' Closing first lets Open succeed whatever state an earlier caller left cn in, because
            ' opening an already open SqlConnection throws.
            cn.Close()
            cn.Open()
            Dim cd As String = cmd1.ExecuteScalar
            ' ExecuteScalar yields Nothing when no row matches, and VB string comparison treats
            ' Nothing as equal to "", so this picks the first-code case.
            If cd = "" Then
                maincode = branch & "0001"
            Else
                maincode = CLng(cd) + 1
            End If
            cn.Close()
            Return maincode
        Catch ex As Exception
            ex.ToString()
        End Try
        Return maincode
    End Function
    ''' <summary>
    ''' Uses the same highest-plus-one scheme for MstLedger, filtered by the branch value in scope.
    ''' Unlike code, the first value is the fixed "10001" whatever the branch is. The result comes
    ''' back as an Object holding a string, or the empty string if the query threw.
    ''' </summary>
    Public Function AccCode()
        Dim maincode As Object = ""
        Try
            cn.Close()
            Dim cmd1 As New SqlCommand("select top 1 CdLed from MstLedger where CdLed/10000=@branch order by CdLed desc ", cn)
            cmd1.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            cn.Open()
            Dim cd As String = cmd1.ExecuteScalar
            If cd = "" Then
                maincode = "10001"
            Else
                maincode = CStr(CLng(cd) + 1)
            End If
            cn.Close()

        Catch ex As Exception
            ex.ToString()
        End Try
        Return maincode
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub HideMenu(ByVal cont As Control)
        Dim a As Control
        For Each a In cont.Controls
            If TypeOf a Is ToolStrip Then
                While a.Name = "GroupToolStripMenuItem1"
                    MsgBox("xys")
                End While
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets existing tables to the column types and sizes the application expects, one ALTER TABLE
    ''' ... ALTER COLUMN at a time. Each statement commits on its own. A statement that fails, for
    ''' example when stored values are longer than the new size, throws out of the routine and skips
    ''' all later ones.
    ''' </summary>
    Private Sub Altercolumn()
        sql = "Alter Table TrnMINL Alter Column CdPONo Varchar(20)"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        ' The reader returned here is never read; closing cn right after releases it, so the next
        ' command can use the connection.
        dr = cmd.ExecuteReader
        cn.Close()

        sql = "Alter Table TrnPOL Alter Column indseries Varchar(10)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table MstGrp Alter Column AccTyp Varchar(4)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table TrnIssue Alter Column data Varchar(3)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table TrnIssue Alter Column Branchno Varchar(50)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table TrnIssue Alter Column MachineId Varchar(20)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table TrnIssue Alter Column CdFinishGoods Varchar(20)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table TrnPOL Alter Column Descript Varchar(100)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table  TrnIntimation Alter Column IRRemks Varchar(100)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table  TrnInspection Alter Column ICRemks Varchar(100)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table  TrnIssue Alter Column SlipNo Varchar(50)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table  TrnReturn Alter Column SlipNo Varchar(50)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table TrnReturnL Alter Column poseries bigint"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table TrnIssue Alter Column FifoLifo varchar(10)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table MstCmp Alter Column Add1 Varchar(70)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table MstCmp Alter Column Add2 Varchar(70)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table MstCmp Alter Column Add3 Varchar(70)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table Rpt_TransactionLog Alter Column Host Varchar(30)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        sql = "Alter Table TrnIssue Alter Column Remks Varchar(100)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()

        sql = "Alter Table TrnSubIssueL Alter Column PONOSEREIS Varchar(13)"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()
        ' From here on, Open is guarded by a State check and the statements run through
        ' ExecuteNonQuery.
        sql = "Alter Table MstItm Alter Column ITCATE Varchar(25)"
        cmd = New SqlCommand(sql, cn)
        If cn.State = ConnectionState.Closed Then
            cn.Open()
        End If
        cmd.ExecuteNonQuery()
        cn.Close()

        sql = "Alter Table TrnPayRec Alter Column Remk Varchar(250)"
        cmd = New SqlCommand(sql, cn)
        If cn.State = ConnectionState.Closed Then
            cn.Open()
        End If
        cmd.ExecuteNonQuery()
        cn.Close()

        sql = "Alter Table TrnPayRec Alter Column Descr Varchar(250)"
        cmd = New SqlCommand(sql, cn)
        If cn.State = ConnectionState.Closed Then
            cn.Open()
        End If
        cmd.ExecuteNonQuery()
        cn.Close()
        sql = "Alter Table Rpt_TransactionLog Alter Column RefNo Varchar(50)"
        cmd = New SqlCommand(sql, cn)
        If cn.State = ConnectionState.Closed Then
            cn.Open()
        End If
        cmd.ExecuteNonQuery()
        cn.Close()
        ' The series columns of the transaction tables, and a few others, are changed through the
        ' second connection cn1 instead of cn.
        cn1.Execute("Alter Table TrnIndent  Alter Column series varchar(10)")
        cn1.Execute("Alter Table TrnPurchaseOrder Alter Column series varchar(10)")
        cn1.Execute("Alter Table TrnMIN Alter Column series varchar(10)")
        cn1.Execute("Alter Table TrnGRN Alter Column series varchar(10)")
        cn1.Execute("Alter Table TrnIssue Alter Column series varchar(10)")
        cn1.Execute("Alter Table TrnGRNENC Alter Column series varchar(10)")
        cn1.Execute("Alter Table TrnGPR Alter Column series varchar(10)")
        cn1.Execute("Alter Table TrnGPR Alter Column Issseries varchar(10)")
        cn1.Execute("Alter Table TrnGPR Alter Column ICSeries varchar(10)")
        cn1.Execute("Alter Table TrnReturn Alter Column series varchar(10)")
        cn1.Execute("Alter Table TrnGRNL Alter Column ICNO varchar(15)")
        ' Reads the Approval_Through_SMS setting for PO, with "0" as the default. Comparing the
        ' string with 1 converts it to a number, so a non-numeric setting would throw here.
        Dim Apponsms As String = Get_Property("Approval_Through_SMS", "PO", "0")
        If Apponsms = 1 Then
        End If

    End Sub


    ''' <summary>
    ''' Creates the procedure Update_PendingMIN2. For each item line of one purchase-order entry it
    ''' sets trnpol.pendMin1 to poqty or prepoqty minus the summed recdqty of matching MIN lines.
    ''' CREATE PROCEDURE must start its batch, so the text begins with it and is sent as one
    ''' command. If the procedure already exists, the CREATE fails and the exception leaves this
    ''' routine.
    ''' </summary>
    Private Sub Create_Update_PendingMin2()

        sql = ""
        sql += "CREATE PROCEDURE [dbo].[Update_PendingMIN2]  @PoEntno int " & vbCrLf
        sql += "as" & vbCrLf
        sql += "DECLARE @Qty float" & vbCrLf
        sql += "DECLARE @entno int" & vbCrLf
        sql += "DECLARE @item int" & vbCrLf
        sql += "DECLARE @is char " & vbCrLf
        sql += "DECLARE @Frdt as smalldatetime " & vbCrLf
        sql += "DECLARE @Podt as smalldatetime " & vbCrLf
        ' When MstCmp has more than one row, @frdt gets per1 from whichever row is assigned last.
        sql += "select @frdt=per1 from MstCmp " & vbCrLf
        sql += "DECLARE Entno_C CURSOR FOR" & vbCrLf
        ' The outer cursor walks each item of the given entry whose header and line join on entno
        ' and whose iseditdel is 'c'.
        sql += "SELECT cditem from TrnPurchaseOrder as P ,trnpol as L  WHERE iseditdel ='c'  and p.entno = l.entno and l.entno = @PoEntno" & vbCrLf
        sql += "OPEN Entno_C;" & vbCrLf
        sql += "FETCH NEXT FROM Entno_C into @item;" & vbCrLf
        sql += "WHILE @@FETCH_STATUS = 0" & vbCrLf
        sql += "BEGIN" & vbCrLf
        ' The inner cursor is declared, opened, closed and deallocated inside each outer pass.
        ' Deallocating it at the end is what lets the same DECLARE run again for the next item.
        sql += "declare iseditdel cursor for " & vbCrLf
        sql += "select iseditdel from trnminl where  poentno = @PoEntno and cditem = @item " & vbCrLf
        sql += "open iseditdel;" & vbCrLf
        sql += "fetch next from iseditdel into @is;" & vbCrLf

        sql += " while @@fetch_status=0" & vbCrLf
        sql += " BEGIN" & vbCrLf
        ' The received quantity sums recdqty over MIN lines of this PO and item with status 'c' or
        ' 'A'; it is 0 when there are none.
        sql += " set @qty = (select isnull(sum(recdqty),0) from trnminl where (iseditdel = 'c' OR iseditdel ='A') and poentno = @PoEntno and cditem = @item)" & vbCrLf

        sql += " if (@is = 'C')" & vbCrLf
        sql += " select @podt=podate from trnpurchaseorder where entno=@poentno " & vbCrLf
        sql += " BEGIN" & vbCrLf
        ' POs dated before the company's per1 date use prepoqty as the base; later ones use poqty.
        ' Example: poqty 100 with 60 received gives pendMin1 40.
        sql += " if @podt<@frdt" & vbCrLf
        sql += " update trnpol set pendMin1 = prepoqty - @qty where cditem = @item and entno = @PoEntno " & vbCrLf
        sql += " Else " & vbCrLf
        sql += " update trnpol set pendMin1 = poqty - @qty where cditem = @item and entno = @PoEntno " & vbCrLf
        sql += " End" & vbCrLf
        sql += " fetch next from iseditdel into @is;" & vbCrLf
        sql += " End" & vbCrLf
        sql += " close iseditdel;" & vbCrLf
        sql += " deallocate iseditdel;" & vbCrLf
        sql += " FETCH NEXT FROM Entno_C into @item;" & vbCrLf
        sql += " End" & vbCrLf
        sql += " CLOSE Entno_C;" & vbCrLf
        sql += " DEALLOCATE Entno_C;" & vbCrLf
        ' cn is reopened fresh here and stays open after the procedure is created.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.ExecuteNonQuery()


    End Sub
    ''' <summary>
    ''' Creates, in tempdb, the procedure NEw_entno. It lets an entry number be claimed once per
    ''' type and database by recording each claim in ins_Entno_Dup_Cheking. It returns the number
    ''' when the claim succeeds, -2 when the number is already recorded, and 0 when a concurrent
    ''' claim is detected.
    ''' </summary>
    Private Sub new_entno()

        ' This batch runs on cn, so the switch to tempdb and the two SET options apply to cn's
        ' session.
        sql = " Use tempdb" & vbCrLf
        sql = sql + " set ANSI_NULLS ON" & vbCrLf
        sql = sql + "set QUOTED_IDENTIFIER ON" & vbCrLf
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.ExecuteNonQuery()

        ' cn1 must be in tempdb when the CREATE runs, since an unqualified CREATE PROCEDURE goes
        ' into the current database. The later use of DbName switches it back.
        cn1.Execute(" Use tempdb")
        sql = "create PROCEDURE NEw_entno @Typ varchar(15) , @Entno int , @dbName varchar(50)" & vbCrLf
        sql = sql + "as" & vbCrLf
        sql = sql + "declare @Cont int " & vbCrLf
        ' Each call waits one second, then gives up on any lock after 1000 ms instead of waiting
        ' indefinitely.
        sql = sql + " waitfor delay '00:00:01'" & vbCrLf
        sql = sql + "SET LOCK_TIMEOUT 1000" & vbCrLf
        sql = sql + "BEGIN TRANSACTION InProc" & vbCrLf
        ' The existence check reads with NOLOCK, so it also sees rows that other sessions have
        ' inserted but not yet committed.
        sql = sql + "set @Cont =(select count(entno) from ins_Entno_Dup_Cheking WITH (NOLOCK) where Typ=@Typ and entno=@Entno and db=@dbName )" & vbCrLf
        sql = sql + "if @Cont = 0" & vbCrLf
        sql = sql + "begin" & vbCrLf
        sql = sql + "insert into ins_Entno_Dup_Cheking (Entno,Typ,host,dt,db) values (@entno,@Typ,host_name(),getdate(),@dbName)" & vbCrLf
        sql = sql + "End" & vbCrLf
        sql = sql + "Else" & vbCrLf
        sql = sql + " begin" & vbCrLf
        ' When the number is already claimed, the transaction commits with nothing written. The
        ' caller gets a one-value result set of -2, and the procedure ends with return code 0.
        sql = sql + " COMMIT  TRANSACTION InProc" & vbCrLf
        sql = sql + " Select -2" & vbCrLf
        sql = sql + " Return 0" & vbCrLf
        sql = sql + "End" & vbCrLf
        ' Recounting after the insert catches a concurrent claim of the same number. More than one
        ' row means another session inserted too, so this insert is rolled back and 0 is returned;
        ' otherwise the claim is committed and the entry number itself is returned. Example: two
        ' hosts claim entno 57 for the same type and database, and both insert; any of them that
        ' then counts 2 rolls back and receives 0.
        sql = sql + "if (select count(entno) from ins_Entno_Dup_Cheking WITH (NOLOCK) where Typ=@Typ and entno=@Entno and db=@dbName) > 1" & vbCrLf
        sql = sql + "begin" & vbCrLf
        sql = sql + "ROLLBACK TRANSACTION InProc" & vbCrLf
        sql = sql + "Select 0" & vbCrLf
        sql = sql + "End" & vbCrLf
        sql = sql + "else" & vbCrLf
        sql = sql + "begin" & vbCrLf
        sql = sql + "COMMIT  TRANSACTION InProc" & vbCrLf
        sql = sql + "select @Entno" & vbCrLf
        sql = sql + "End"

        cn1.Execute(sql)
        ' Returns cn1 to the application database named in DbName, so later cn1 statements do not
        ' run against tempdb.
        cn1.Execute("use " & DbName)

    End Sub
    ''' <summary>
    ''' Creates the procedure Stock_amt. For one item it compares a running-balance stock amount
    ''' with the on-hand quantity priced at the rates of the most recent receipts. It returns one
    ''' row with the quantities, both amounts and their difference.
    ''' </summary>
    Private Sub Stock_Amt()

        sql = ""
        sql = "CREATE procedure [dbo].[Stock_amt]  @cditem int as"
        sql += vbCrLf & " declare @minqty money"
        sql += vbCrLf & " declare @minqty1 money"
        sql += vbCrLf & " declare @issqty money"
        sql += vbCrLf & " declare @SubissQty money"
        sql += vbCrLf & " declare @minamt money"
        sql += vbCrLf & " DECLARE @RET money"
        sql += vbCrLf & " DECLARE @RETAMT money"
        sql += vbCrLf & " DECLARE @SUBRET money"
        sql += vbCrLf & " declare @stock money"
        sql += vbCrLf & " declare @stock1 money"
        sql += vbCrLf & " declare @issdif money"
        sql += vbCrLf & " declare @minentno int"
        sql += vbCrLf & " declare @stockamt money"
        sql += vbCrLf & " declare @newrate money"
        sql += vbCrLf & " declare @IssAmt money"
        sql += vbCrLf & " declare @fifoamt money"
        sql += vbCrLf & " DECLARE @ITEMNAME VARCHAR(80)"
        sql += vbCrLf & "declare @issqty01 money"
        sql += vbCrLf & " SET @ITEMNAME=(SELECT ITEMNME FROM MSTITM WHERE CDITEM=@cditem)"
        sql += vbCrLf & " "
        ' The received quantity is approvedQty plus preyearreturn minus preyearissue over MIN
        ' lines with iseditdel 'c', each part counted as 0 when NULL. @minamt prices the same
        ' quantity at each line's newrate.
        sql += vbCrLf & " set @minqty1 =(select sum(isnull(approvedQty,0)+isnull(preyearreturn,0)-isnull(preyearissue,0))  "
        sql += vbCrLf & " from trnminl where cditem=@cditem and iseditdel='c')"
        sql += vbCrLf & " "
        sql += vbCrLf & " set @minamt=(select sum((isnull(approvedQty,0)+isnull(preyearreturn,0)-isnull(preyearissue,0))*newrate) "
        sql += vbCrLf & " from trnminl where cditem=@cditem and iseditdel='c')"

        ' Issued quantity on MIN lines is summed in two parts, then added with NULLs treated as 0.
        ' Lines whose DATA is OPN or JV are read without a join. All other lines count only where
        ' a matching trnmin header exists.
        sql += vbCrLf & " set @issqty=(SELECT SUM(trnminl.Issueunitqty) AS iss "
        sql += vbCrLf & " FROM         trnminl INNER JOIN "
        sql += vbCrLf & " trnmin ON trnminl.EntNo = trnmin.EntNo "
        sql += vbCrLf & " WHERE   trnminl.DATA not  IN('OPN','JV') and  trnminl.IsEditDel = 'c' and trnminl.CdItem =@cditem )"
        sql += vbCrLf & " "
        sql += vbCrLf & " set @issqty01= (SELECT SUM(trnminl.Issueunitqty) AS iss "
        sql += vbCrLf & " FROM trnminl"
        sql += vbCrLf & " WHERE    trnminl.IsEditDel = 'c' and trnminl.CdItem =@cditem AND DATA IN('OPN','JV') )"
        sql += vbCrLf & " set @issqty=isnull(@issqty01,0)+isnull(@issqty,0)"
        sql += vbCrLf & " "
        ' The sub-issue quantity, and the amount as Issue times prate, come from TrnSubIssueL
        ' lines whose TrnIssue header has IsEditDel 'c'.
        sql += vbCrLf & " set @subissqty=(SELECT SUM(TrnsubIssueL.Issue) AS iss "
        sql += vbCrLf & " FROM         TrnsubIssueL INNER JOIN "
        sql += vbCrLf & " TrnIssue ON TrnsubIssueL.EntNo = TrnIssue.EntNo "
        sql += vbCrLf & " WHERE     TrnIssue.IsEditDel = 'c' and TrnsubIssueL.CdItem =@cditem"
        sql += vbCrLf & " GROUP BY TrnsubIssueL.CdItem )"
        sql += vbCrLf & " "
        sql += vbCrLf & " set @IssAmt=(SELECT SUM(TrnsubIssueL.Issue*Trnsubissuel.prate) AS iss "
        sql += vbCrLf & " FROM         TrnsubIssueL INNER JOIN "
        sql += vbCrLf & " TrnIssue ON TrnsubIssueL.EntNo = TrnIssue.EntNo "
        sql += vbCrLf & " WHERE     TrnIssue.IsEditDel = 'c' and TrnsubIssueL.CdItem =@cditem"
        sql += vbCrLf & " GROUP BY TrnsubIssueL.CdItem )"
        sql += vbCrLf & " "
        ' The return quantity is forced to 0 when there are no returns. The return amount is
        ' RetQty times rate over the same rows.
        sql += vbCrLf & " set @RET=(SELECT isnull(SUM(ISNULL(TrnReturnL.RetQty,0)) ,0)"
        sql += vbCrLf & " FROM         TrnReturn INNER JOIN "
        sql += vbCrLf & " TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo "
        sql += vbCrLf & " WHERE  TrnReturn.IsEditDel = 'c' AND TRNRETURNL.CDITEM=@CDITEM)"
        sql += vbCrLf & " "
        sql += vbCrLf & " set @RETAMT=(SELECT SUM(ISNULL(TrnReturnL.RetQty,0)*TRNRETURNL.RATE) "
        sql += vbCrLf & " FROM         TrnReturn INNER JOIN "
        sql += vbCrLf & " TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo "
        sql += vbCrLf & " WHERE  TrnReturn.IsEditDel = 'c' AND TRNRETURNL.CDITEM=@CDITEM)"
        sql += vbCrLf & " SET @SUBRET=( SELECT SUM(TrnSubIssueL.IssReturn) AS issret "
        sql += vbCrLf & " FROM         TrnSubIssueL INNER JOIN "
        sql += vbCrLf & " TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo "
        sql += vbCrLf & " WHERE     TrnIssue.IsEditDel = 'c' AND CDITEM=@CDITEM)"
        sql += vbCrLf & " "
        sql += vbCrLf & " set @issdif =isnull(@subissqty,0)-isnull(@issqty,0)"
        ' On-hand quantity is received plus returned minus sub-issued, and the amount follows the
        ' same pattern. Example: received 20, returned 3 and sub-issued 8 give a stock of 15.
        sql += vbCrLf & " set @stock1=isnull(@minqty1,0)+isnull(@ret,0)-isnull(@subissqty ,0)"
        sql += vbCrLf & " SET @STOCKAMT=(@minamt-@issamt+@RETAMT)"
        sql += vbCrLf & " ---------------------------------------------------------"
        sql += vbCrLf & " DECLARE Entno_Min CURSOR FOR"
        sql += vbCrLf & " "
        ' Receipts are walked newest first, by autono descending, with their net quantity and
        ' rate, until the on-hand quantity is fully priced.
        sql += vbCrLf & " SELECT     EntNo, Approvedqty-preyearissue+preyearreturn ,newrate FROM TrnMINL WHERE  iseditdel='C' and  (CdItem = @cditem) ORDER BY autono DESC"
        sql += vbCrLf & " "
        sql += vbCrLf & " set @fifoamt =0"
        sql += vbCrLf & " SET @STOCK =@STOCK1"
        sql += vbCrLf & " OPEN Entno_Min;"
        sql += vbCrLf & " FETCH NEXT FROM Entno_Min into @Minentno,@minqty,@newrate"
        sql += vbCrLf & " "
        sql += vbCrLf & " WHILE @@FETCH_STATUS = 0"
        sql += vbCrLf & " BEGIN---c2"
        ' If the remaining stock fits within this receipt, it is priced at this receipt's rate and
        ' the loop is left through c1. Otherwise the whole receipt is priced and its quantity is
        ' taken off the stock. Example: with stock 15, a newest receipt of 10 at 5 adds 50 and
        ' leaves 5; the next receipt of 8 at 4 adds 20, giving FIFOAMT 70. If the receipts run out
        ' first, the loop ends when the fetch fails.
        sql += vbCrLf & " if  @stock <= @minqty"
        sql += vbCrLf & " begin"
        sql += vbCrLf & " "
        sql += vbCrLf & " set @fifoamt=@fifoamt+(@stock*@newrate)"
        sql += vbCrLf & " GoTo c1"
        sql += vbCrLf & " End"
        sql += vbCrLf & " if @stock > @minqty"
        sql += vbCrLf & " begin"
        sql += vbCrLf & " set @fifoamt=@fifoamt+(@minqty*@newrate)"
        sql += vbCrLf & " "
        sql += vbCrLf & " set @stock = @stock - @minqty"
        sql += vbCrLf & " End"
        sql += vbCrLf & " FETCH NEXT FROM Entno_Min into @Minentno,@minqty,@newrate"
        sql += vbCrLf & " End ---c2"
        sql += vbCrLf & " c1:"
        sql += vbCrLf & " CLOSE Entno_Min;"
        sql += vbCrLf & " DEALLOCATE Entno_Min;"
        sql += vbCrLf & " "
        sql += vbCrLf & " "
        ' This is the single result row. isnull turns any NULL total or difference into 0, and
        ' DIFAMT is STOCKAMT minus FIFOAMT.
        sql += vbCrLf & " select @CDITEM AS CDITEM, @ITEMNAME as ITEMNAME,isnull(@MINQTY1,0) AS MINQTY,isnull(@ISSQTY,0) AS MINISSQTY,isnull(@SUBISSQTY,0) AS SUBISSQTY, isnull(@ISSQTY-@SUBISSQTY,0) AS DIFISSQTY, isnull(@stock1,0) as STOCK,isnull(@stockamt,0) as STOCKAMT,isnull(@fifoamt,0) as FIFOAMT, isnull(@stockamt-@fifoamt,0) as DIFAMT"
        sql += vbCrLf & " "
        ' The procedure text goes as one batch starting with CREATE, and cn is left open
        ' afterwards.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.ExecuteNonQuery()

    End Sub


End Class
End Namespace
