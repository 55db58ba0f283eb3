' Creates the next year's database from the current one and trims it down to records that are
' still open. The Load handler reads the current database's logical data and log file names and
' its data folder from sysfiles, and suggests a new name by raising the numeric suffix.
' btnProcess_Click then backs up the current database to C:\temp1 and restores it under the new
' name. It fills Tempdb.dbo tables with the Entno values to keep, waits until the new database is
' listed in mode 0, and switches cn1 to it. In that database it deletes every row not in those
' lists, rolls quantities into previous-year columns and moves the company period on by a year.
Namespace Inventory
Public Class Frm_YearEndingProcess
    ''' <summary>
    ''' Logical names of the current primary data file and log file, set in Load and used as the
    ''' MOVE sources of the restore.
    ''' </summary>
    Dim dfCur As String = ""
    Dim dlCur As String = ""
    Dim dbCur As String = ""
    Dim dfNew As String = ""
    Dim dlNew As String = ""
    Dim dbNew As String = ""
    ''' <summary>
    ''' Physical path of the current data file, from which dbpth keeps only the folder with its
    ''' trailing backslash.
    ''' </summary>
    Dim dbPt1 As String = ""
    Dim dbpth As String = ""
    Dim Sql As String = ""
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader

    ''' <summary>
    ''' Load runs before any click, so every field the restore statement reads is already set when
    ''' btnProcess_Click builds its SQL.
    ''' </summary>
    Private Sub Frm_YearEndingProcess_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblStatus.Text = ""
        lblStatus2.Text = ""
        ' In sysfiles, fileid 1 is the primary data file and fileid 2 is the log file.
        dfCur = Trim(CmdExeScalar("SELECT name From sysfiles Where fileid = 1", ""))
        dlCur = Trim(CmdExeScalar("SELECT name From sysfiles Where fileid = 2", ""))
        dbPt1 = Trim(CmdExeScalar("SELECT filename From sysfiles Where fileid = 1", ""))
        dbpth = dbPt1
        Dim words As String() = dbPt1.Split(New Char() {"\"c})
        ' Drops the last path segment. For example, "D:\Data\Stores007.mdf" becomes "D:\Data\". If
        ' no backslash is found after position 0, dbpth keeps the whole filename.
        If dbPt1.IndexOf("\") > 0 Then
            dbpth = ""
            For I As Integer = 0 To words.Length - 2
                dbpth = dbpth & words(I) & "\"
            Next
        End If

        dbCur = DbName
        dbNew = dbCur
        ' With dbCur "Stores007", the last three characters give 7, NewCd(7) returns "008", and
        ' the suggestion is "Stores008". A suffix of "000" or a non-numeric one leaves dbNew equal
        ' to dbCur. That name then fails the existence check when Process is clicked.
        If Val(RightChar(dbCur, 3)) > 0 Then
            dbNew = LeftChar(dbCur, Len(dbCur) - 3)
            dbNew = dbNew & NewCd(Val(RightChar(dbCur, 3)))
        End If
        txtNewDB.Text = dbNew


    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'this is used to fix or set the form into MDI Parent Form
        frmset(Me)
    End Sub
    Private Sub Frm_YearEndingProcess_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' To display the Gradient Color in the Back of Windows Form
        FormRePaint(Me)
    End Sub
    Private Sub Frm_YearEndingProcess_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        txtNewDB.Focus()
    End Sub

    ''' <summary>
    ''' Backs up and restores, builds keep-lists in Tempdb from the current database, then prunes
    ''' the new one. The steps depend on their order: each insert reads Tempdb tables filled by the
    ''' inserts before it, and the deletes need every list complete.
    ''' </summary>
    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        ' Note all added query are Entered here  Dt:-08/August/2007
        Dim RecAffct As Integer
        Dim str As String = Format(todate, "dd/MMM/yyyy")
        Dim DBOk As Boolean
        DBOk = False
        If Trim(txtNewDB.Text) = "" Then
            MsgBox("Invalid Database Name", , MsgTitle)
            txtNewDB.Focus()
            Exit Sub
        End If
        ' Accepts only letters, digits and underscore, because dbNew is placed unquoted into the
        ' BACKUP/RESTORE batch and into every three-part table name below.
        For Each ch As Char In Trim(txtNewDB.Text)
            If Not (Char.IsLetterOrDigit(ch) OrElse ch = "_"c) Then
                MsgBox("Invalid Database Name", , MsgTitle)
                txtNewDB.Focus()
                Exit Sub
            End If
        Next
        btnProcess.Enabled = False
        ' The name is passed as a parameter here. Any returned row means a database with that name
        ' already exists, and the process stops before anything is written.
        cmd = New SqlClient.SqlCommand("SELECT * FROM MASTER.DBO.SYSDATABASES WHERE NAME=@Name", cn)
        cmd.Parameters.AddWithValue("@Name", txtNewDB.Text)
        If cn.State = ConnectionState.Closed Then cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() = True Then
            dr.Close()
            MsgBox("Given Database Exist", , MsgTitle)
            btnProcess.Enabled = True
            txtNewDB.Focus()
            Exit Sub
        End If
        dr.Close()
        dbNew = Trim(txtNewDB.Text)
        dfNew = dbNew & "_Data"
        dlNew = dbNew & "_Log"

        ' BACKUP without INIT appends to an existing file, and RESTORE reads the first backup set
        ' by default. Deleting the old file makes the restore use the backup taken just now.
        If System.IO.File.Exists("C:\temp1\" & dbCur & ".bak") = True Then
            System.IO.File.Delete("C:\temp1\" & dbCur & ".bak")
        End If

        ' One batch backs up, lists the backup's files and restores under dbNew. MOVE gives the
        ' restored files new physical names so they do not clash with the current database's
        ' files. For dbNew "Stores008" these are dbpth & "Stores008_Data" and dbpth &
        ' "Stores008_Log", with no extension added.
        Sql = " BACKUP DATABASE " & dbCur & " TO DISK = 'C:\temp1\" & dbCur & ".bak'" _
             & " restore FILELISTONLY " _
             & " FROM DISK = 'C:\temp1\" & dbCur & ".bak'" _
             & " RESTORE DATABASE  " & dbNew _
             & " FROM DISK = 'C:\temp1\" & dbCur & ".bak' With Move '" & dfCur & "' TO '" & dbpth & dfNew & "', Move '" & dlCur & "' TO '" & dbpth & dlNew & "'"

        CmdCommit = New SqlClient.SqlCommand(Sql, ConCommit)
        Try
            If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
            RecAffct = CmdCommit.ExecuteNonQuery()
        Catch
            btnProcess.Enabled = True
            Throw
        Finally
            ConCommit.Close()
        End Try
        ' Each table named here is one that the Tempdb inserts below write into and that the later
        ' deletes read as a keep-list.
        DropTempdb("TrnIndent")
        DropTempdb("TrnPurchaseOrder")
        DropTempdb("TrnPol")
        DropTempdb("TrnInspection")
        DropTempdb("TrnIntimation")
        DropTempdb("TrnMIN")
        DropTempdb("TrnMINl")
        DropTempdb("TrnGRN")
        DropTempdb("TrnGPR")
        DropTempdb("TrnIssue")
        DropTempdb("Balance")
        CopyStructure("TempDb", "TrnIndent", "", "TrnIndent")
        CopyStructure("TempDb", "TrnPurchaseOrder", "", "TrnPurchaseOrder")
        CopyStructure("TempDb", "TrnPol", "", "TrnPol")
        CopyStructure("TempDb", "TrnInspection", "", "TrnInspection")
        CopyStructure("TempDb", "TrnIntimation", "", "TrnIntimation")
        CopyStructure("TempDb", "TrnMIN", "", "TrnMIN")
        CopyStructure("TempDb", "TrnMINL", "", "TrnMINL")
        CopyStructure("TempDb", "TrnGRN", "", "TrnGRN")
        CopyStructure("TempDb", "TrnGPR", "", "TrnGPR")
        CopyStructure("TempDb", "TrnIssue", "", "TrnIssue")
        CopyStructure("TempDb", "Balance", "", "Balance")

        'Dt:-05/April/2012 all query are added for renewal
        'Updated on 25/July/2012
        Sql = "Insert Into Tempdb.dbo.TrnGRN (Entno) select entno from TrnGRN Where TrnGRN.Entno In (SELECT TrnGRN.EntNo FROM TrnGRN WHERE (TrnGRN.GRNEncloseStatus = 0) AND (TrnGRN.IsEditDel = 'C'))"
        ' Keeps GRNs whose GRNEncloseStatus is 0 and whose IsEditDel is 'C'. The next insert keeps
        ' the inspections that those GRNs' lines point to through ICENTNo.
        cn1.Execute(Sql)

        Sql = "Insert Into Tempdb.dbo.TrnInspection (entno,Intimationentno) Select TrnInspection.EntNo, TrnInspection.IntimationEntno FROM TrnInspection WHERE TrnInspection.EntNo IN (SELECT TrnGRNL.ICENTNo FROM TrnGRNL WHERE TrnGRNL.EntNo IN (SELECT tempdb.dbo.trngrn.entno FROM tempdb.dbo.trngrn))"
        cn1.Execute(Sql)

        'Insert inspection where Insp Del AND InspDt<enddate AND isneditdel is not C and inspection NOT IN tempdb.dbo.TrnInspection
        Sql = "Insert Into Tempdb.dbo.TrnInspection (entno,Intimationentno) select entno,Intimationentno from TrnInspection Where (TrnInspection.Entno in (SELECT TrnInspection.Entno FROM TrnInspection where TrnInspection.ICDate <= '" & Format(enddate, "dd/MMM/yyyy") & "' AND TrnInspection.IsEditDel = 'C'  AND (TrnInspection.GRNStatus <> 1 OR TrnInspection.GRNStatus IS NULL))) And (TrnInspection.Entno Not in (Select tempdb.dbo.TrnInspection.entno from tempdb.dbo.TrnInspection))"
        cn1.Execute(Sql)

        ' Intimations are kept when they have no completed inspection, and also when a kept
        ' inspection references them. MINs below follow the same two rules against intimations.
        Sql = "Insert Into Tempdb.dbo.TrnIntimation (entno,minentno) select entno,minentno From TrnIntimation Where TrnIntimation.Entno in (SELECT TrnIntimation.Entno FROM TrnIntimation WHERE IRDate <= '" & Format(enddate, "dd/MMM/yyyy") & "' AND IsEditDel = 'C' AND TrnIntimation.ENTNO NOT IN (SELECT IntimationEntno FROM TrnInspection where Iseditdel='C'))"
        cn1.Execute(Sql)

        Sql = "Insert Into Tempdb.dbo.TrnIntimation (entno,minentno) select entno,minentno from TrnIntimation Where TrnIntimation.Entno in (Select IntimationEntno FROM tempdb.dbo.TrnInspection) and TrnIntimation.Entno Not In (Select Entno From tempdb.dbo.TrnIntimation)"
        cn1.Execute(Sql)

        Sql = "Insert Into Tempdb.dbo.TrnMin (entno) select entno From TrnMin Where TrnMin.Entno in (SELECT TrnMin.entno FROM TrnMIN where MINDt <= '" & Format(enddate, "dd/MMM/yyyy") & "' and iseditdel='C' AND TRNMIN.ENTNO NOT IN (SELECT MINEntno FROM TRNINTIMATION where Iseditdel='C'))"
        cn1.Execute(Sql)

        Sql = "Insert Into Tempdb.dbo.TrnMin (entno) select entno From TrnMin Where TrnMin.Entno in (Select MINEntno From tempdb.dbo.TrnIntimation) and TrnMin.Entno Not in (Select tempdb.dbo.TrnMin.Entno From tempdb.dbo.TrnMin)"
        cn1.Execute(Sql)

        Sql = "Insert Into Tempdb.dbo.TrnMinl (entno,cditem,PoEntNo) select TrnMinL.entno,TrnMinl.CdItem,TrnMinl.PoEntno From TrnMinL where TrnMinL.Entno in (SELECT tempdb.dbo.TrnMin.entno FROM tempdb.dbo.TrnMin)"
        cn1.Execute(Sql)

        'Fill tempdb.dbo.TrnMinl those are Del for Cl>0 for Issue/Opening
        Sql = "Insert Into Tempdb.dbo.TrnMinl (entno,cditem,PoEntNo) select TrnMinl.entno,TrnMinl.cditem,TrnMinl.PoEntno From TrnMin,TrnMinl where TrnMin.Entno=TrnMinl.Entno And TrnMin.IsEditDel='C' And Isnull(TrnMINL.AppUnitQty,0)+Isnull(TrnMINL.IssRQty,0)>Isnull(TrnMINL.IssueUnitQty,0) And TrnMinL.Entno Not in (SELECT tempdb.dbo.TrnMin.Entno From tempdb.dbo.TrnMin)"
        cn1.Execute(Sql)

        'Fill tempdb.dbo.TrnMinl those are opening >0,OPEN DATA
        Sql = "Insert Into Tempdb.dbo.TrnMinl (entno,cditem,PoEntNo) select TrnMinl.entno,TrnMinl.cditem,TrnMinl.PoEntno From TrnMinl where Isnull(TrnMINL.AppUnitQty,0)+Isnull(TrnMINL.IssRQty,0)>Isnull(TrnMINL.IssueUnitQty,0) AND TrnMinl.Entno< 0 And TrnMinL.Entno Not in (SELECT tempdb.dbo.TrnMin.Entno From tempdb.dbo.TrnMin)"
        cn1.Execute(Sql)

        '[Generating Pending Data for New Year]
        'Show AllPo
        'Fill All Po in tempdb.dbo.TrnPurchaseOrder those are Not Completly used in Pur or Stkiss.
        'Updated on 19/Oct/2011
        Sql = "INSERT INTO TEMPDB.DBO.TrnPurchaseOrder (entno) select entno From TrnPurchaseOrder Where TrnPurchaseOrder.Entno in (SELECT TrnPurchaseOrder.EntNo FROM TrnPurchaseOrder INNER JOIN TrnPOL ON TrnPurchaseOrder.EntNo = TrnPOL.EntNo WHERE (TrnPurchaseOrder.PODate <= '" & Format(enddate, "dd/MMM/yyyy") & "') AND (TrnPurchaseOrder.IsEditDel = 'C') AND (TrnPOL.PendMIN1 > '0') AND (TrnPurchaseOrder.Status <> 'Y') )"
        cn1.Execute(Sql)

        Sql = "INSERT INTO TEMPDB.DBO.TRNPOL(entno,CDITEM,POQTY,AMT) select entno,cditem,Pendmin1,pendmin1*rate From TRNPOL WHERE TRNPOL.ENTNO IN (SELECT ENTNO FROM TEMPDB.DBO.TrnPurchaseOrder)"
        cn1.Execute(Sql)

        'Fill tempdb.dbo.TrnIndent those having BR for
        Sql = "INSERT INTO Tempdb.dbo.TrnIndent (Entno) Select Entno FROM TRNINDENT WHERE TRNINDENT.ENTNO IN (SELECT TrnIndent.Entno FROM TrnIndent INNER JOIN TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo  where IndDate <= '" & Format(enddate, "dd/MMM/yyyy") & "' AND  TrnIndent.IsEditDel = 'C' AND TrnIndent.CloseIndent <> 'Y' AND TrnIndentL.AppqtyPo > 0)"
        cn1.Execute(Sql)
        '[End of Generating Pending Data for New Year]

        'TrnIssue=DEPT or MACH entered
        Sql = "Insert Into Tempdb.dbo.TrnIssue (Entno) Select Entno from TrnIssue Where IsEditDel='C' and (IssueTyp='MACH' Or IssueTyp='DEPT')"
        cn1.Execute(Sql)

        Sql = "Insert Into Tempdb.dbo.TrnGpr (Entno) Select Entno From TrnGPR Where TrnGpr.entno in (SELECT TrnGPR.EntNo FROM TrnGPR INNER JOIN TrnGPRL ON TrnGPR.EntNo = TrnGPRL.EntNo WHERE (TrnGPR.IsEditDel = 'C') AND (TrnGPRL.PndStus = 'YES') AND (TrnGPR.GPTyp = 'R') AND (TrnGPRL.RtnQty < TrnGPRL.Qty) AND (TrnGPR.GPDt <= '" & Format(enddate, "dd/MMM/yyyy") & "'))"
        cn1.Execute(Sql)

        ' ExecuteScalar gives Nothing when no row matches, and VB treats Nothing as equal to "".
        ' The loop therefore keeps polling until the restored database is listed with MODE 0.
        Do While DBOk = False
            Dim DBChk As String = ""
            cmd = New SqlClient.SqlCommand("SELECT NAME FROM MASTER.DBO.SYSDATABASES WHERE NAME=@Name AND MODE=0", cn)
            cmd.Parameters.AddWithValue("@Name", dbNew)
            cn.Close()
            cn.Open()
            DBChk = cmd.ExecuteScalar()
            If DBChk <> "" Then DBOk = True
            cn.Close()
        Loop

        lblStatus.Text = "Database Restored for New Year"
        'Show "Generating Pending Data for New Year"
        lblStatus.Text = "Generating Pending Data for New Year"

        ' From here on, unqualified table names and the INFORMATION_SCHEMA checks refer to the new
        ' database. This is why the TrnPol update at 217 needs no database prefix.
        cn1.Execute("use " & dbNew)

        Sql = "Delete From " & dbNew & ".dbo.TrnIndent Where Entno Not In (Select Entno From Tempdb.dbo.TrnIndent)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnIndentL Where Entno Not In (Select Entno From Tempdb.dbo.TrnIndent)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnPurchaseOrder Where Entno Not In (Select Entno From Tempdb.dbo.TrnPurchaseOrder)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnPOL Where Entno Not In (Select Entno From Tempdb.dbo.TrnPurchaseOrder)"
        cn1.Execute(Sql)
        ' Resets every surviving PO line to its pending balance: POQTY and PendMin1 become the
        ' carried quantity and RrecQty goes to 0.
        Sql = "Update TrnPol Set POQTY = A.poqty,Amt=A.AMT,PendMin1=A.POQTY,RrecQty=0 From Tempdb.dbo.Trnpol A where Trnpol.entno= A.ENTNO and trnpol.cditem=a.cditem"
        cn1.Execute(Sql)

        Sql = "Delete From " & dbNew & ".dbo.TrnPOL1 Where Entno Not In (Select Entno From Tempdb.dbo.TrnPurchaseOrder)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnInspection Where Entno Not In (Select Entno From Tempdb.dbo.TrnInspection)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnIntimation Where Entno Not In (Select Entno From Tempdb.dbo.TrnIntimation)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnMIN Where Entno Not In (Select Entno From Tempdb.dbo.TrnMIN)"
        cn1.Execute(Sql)
        ' STR pads each number to ten characters, so the joined text identifies an (Entno, cditem)
        ' pair without ambiguity. For example, Entno 12 with cditem 345 never matches Entno 123
        ' with cditem 45.
        Sql = "Delete From " & dbNew & ".dbo.TrnMINl Where STR(Entno) + STR(cditem) Not In (Select STR(Entno) + STR(cditem) From Tempdb.dbo.TrnMINl)"
        cn1.Execute(Sql)
        Sql = "Update " & dbNew & ".dbo.TrnMINl Set PreYearIssue = IsNull(" & dbNew & ".dbo.TrnMinl.IssueUnitQty,0)+IsNull(" & dbNew & ".dbo.TrnMinl.PreYearIssue,0),PreYearReturn = IsNull(" & dbNew & ".dbo.TrnMinl.IssRQty,0)+IsNull(" & dbNew & ".dbo.TrnMinl.PreYearReturn,0),Data='OPN'"
        cn1.Execute(Sql)
        ' Lines kept without their MIN header get a negative Entno, which turns them into opening
        ' lines like those selected at 167. For example, 57 becomes -57. The entno > 0 condition
        ' keeps lines that are already negative from flipping back.
        Sql = "Update " & dbNew & ".dbo.TrnMINl Set " & dbNew & ".dbo.TrnMINl.entno = " & dbNew & ".dbo.TrnMINl.entno*(-1) From Tempdb.dbo.Trnminl Where Tempdb.dbo.Trnminl.Entno = " & dbNew & ".dbo.TrnMINl.entno and tempdb.dbo.trnminl.cditem=" & dbNew & ".dbo.TrnMINl.cditem and Tempdb.dbo.TrnMinl.entno not in (Select Entno from Tempdb.dbo.TrnMIN) AND " & dbNew & ".dbo.TrnMINl.entno >0"

        cn1.Execute(Sql)
        Sql = "Update " & dbNew & ".dbo.TrnMINl Set " & dbNew & ".dbo.TrnMINl.Rate=" & dbNew & ".dbo.TrnMINl.NewRate," & dbNew & ".dbo.TrnMINl.URate=" & dbNew & ".dbo.TrnMINl.NewRate," & dbNew & ".dbo.TrnMINl.NewURate=" & dbNew & ".dbo.TrnMINl.NewRate," & dbNew & ".dbo.TrnMINl.Amount=" & dbNew & ".dbo.TrnMINl.NewRate * " & dbNew & ".dbo.TrnMINl.ApprovedQty Where " & dbNew & ".dbo.TrnMINl.Data = 'OPN'"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnGRN Where Entno Not In (Select Entno From Tempdb.dbo.TrnGRN)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnGRNL Where Entno Not In (Select Entno From Tempdb.dbo.TrnGRN)"
        cn1.Execute(Sql)
        ' The delete runs only when the optional table exists. The check looks in the new database
        ' because of the switch at 207.
        Sql = "IF EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'TrnGRNJV') Delete From " & dbNew & ".dbo.TrnGRNJV Where Entno Not In (Select Entno From Tempdb.dbo.TrnGRN)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnGPR Where Entno Not In (Select Entno From Tempdb.dbo.TrnGPR)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnGPRL Where Entno Not In (Select Entno From Tempdb.dbo.TrnGPR)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnIssue Where Entno Not In (Select Entno From Tempdb.dbo.TrnIssue)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnIssueL Where Entno Not In (Select Entno From Tempdb.dbo.TrnIssue)"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnSubIssueL Where Entno Not In (Select Entno From Tempdb.dbo.TrnIssue)"
        cn1.Execute(Sql)
        Sql = "Update " & dbNew & ".dbo.TrnMINl Set IssRQty = 0,IssueUnitqty=0"
        cn1.Execute(Sql)
        ' Kept MACH and DEPT issues are carried forward with IsEditDel set to 'P' instead of 'C'.
        Sql = "Update " & dbNew & ".dbo.TrnIssue Set IseditDel='P' Where IssueTyp='MACH' Or IssueTyp='DEPT'"
        cn1.Execute(Sql)
        Sql = "Delete From " & dbNew & ".dbo.TrnGRNEnc"
        cn1.Execute(Sql)
        Sql = "IF EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'TrnMonEnd') Delete From " & dbNew & ".dbo.TrnMonEnd"
        cn1.Execute(Sql)
        Sql = "IF EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'TrnChipsDisc') Delete From " & dbNew & ".dbo.TrnChipsDisc"

        cn1.Execute(Sql)
        Sql = "IF EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'TrnBudget') Delete From " & dbNew & ".dbo.TrnBudget"
        cn1.Execute(Sql)
        ' Both period bounds move forward one calendar year through DateAdd.
        Sql = "Update " & dbNew & ".dbo.MstCmp Set Per1= DateAdd(Year, 1, per1)"
        cn1.Execute(Sql)
        Sql = "Update " & dbNew & ".dbo.MstCmp Set Per2= DateAdd(Year, 1, per2)"
        cn1.Execute(Sql)

        '[End of Added Query On 28/Apr/2007]
        Sql = "Update " & dbNew & ".dbo.MstLedger Set OpeBal= Tempdb.dbo.Balance.LastBal From Tempdb.dbo.Balance Where Tempdb.dbo.Balance.ledCd= " & dbNew & ".dbo.MstLedger.CdLed"
        cn1.Execute(Sql)
        ' Switches cn1 back to the database named in its connection string, so later code on cn1
        ' does not run against the new year.
        cn1.Execute("use " + cn1.Properties.Item("Initial Catalog").Value)
        lblStatus.Text = ""
        MsgBox("Year End Process Done")
        btnProcess.Enabled = True
    End Sub
    ''' <summary>
    ''' Adds one to Cod and left-pads the result to three digits. For example, 7 gives "008", 42
    ''' gives "043" and 99 gives "100". Trim turns Cod into text, and + with 1 then adds
    ''' numerically. Values from 999 upward produce four or more digits.
    ''' </summary>
    Function NewCd(ByVal Cod As Integer) As String
        Dim tmpStr As String = ""
        Dim tmpval As Double

        If Cod > 98 Then
            tmpval = Trim(Cod) + 1
            NewCd = tmpval.ToString
        ElseIf Cod > 8 Then
            tmpStr = "0"
            tmpval = Trim(Cod) + 1
            NewCd = tmpStr & tmpval.ToString
        Else
            tmpStr = "00"
            tmpval = Trim(Cod) + 1
            NewCd = tmpStr & tmpval.ToString
        End If

    End Function

    ''' <summary>
    ''' Pressing Enter in the name box moves focus to the Process button without clicking it.
    ''' </summary>
    Private Sub txtNewDB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewDB.KeyPress
        If e.KeyChar = Chr(13) Then btnProcess.Focus()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
End Class
End Namespace
