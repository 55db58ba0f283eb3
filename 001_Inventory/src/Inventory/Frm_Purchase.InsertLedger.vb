' Copies one ledger account from the remote database into the local MstLedger table and reports
' the local code to use through the shared Gen_Code field. Insert_Ledger reads the remote row over
' RemoteCn and has Insert_MstGen supply a local value for its sale-type id. It then checks the
' local database over cn by ledger name, either reusing a matching local code or inserting a new
' row. Opening and running balances are zeroed on the copy, while limits and descriptive fields
' carry over. The connections, commands and readers it uses are shared members rather than locals,
' so callers read Gen_Code after the call.
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

#Region "Function"

    ''' <summary>
    ''' Cd is the remote ledger code, and on return Gen_Code holds the local code to use. For
    ''' example, take remote code 105 named "ABC Traders". If the local table has "ABC Traders" as
    ''' 42, Gen_Code becomes 42 and nothing is inserted. If that name is absent but 105 belongs
    ''' locally to "XYZ", Gencode() supplies the code and a row is inserted with it. If neither
    ''' holds, the row is inserted as 105.
    ''' </summary>
    Private Sub Insert_Ledger(ByVal Cd As Object)
        ' A null or empty code leaves nothing to copy, and the early exit also leaves Gen_Code
        ' exactly as the previous call set it.
        If IsDBNull(Cd) OrElse Cd = "" Then Exit Sub
        Dim SqlS As String = ""
        Dim Sql As String = ""
        Dim Result As String = ""
        ' CdLed starts as the remote code and may be replaced by the local match or a generated
        ' code; whatever it holds at the end is what Gen_Code receives.
        Dim CdLed As String = Cd
        Dim FolNo As Integer = 0
        Dim AccNo As String = ""
        Dim LedNme As String = ""
        Dim AliasE As String = ""
        Dim AccTy As String = ""
        Dim CdGrp As Integer = 0
        Dim CdSub As Integer = 0
        Dim Addr1 As String = ""
        Dim Addr2 As String = ""
        Dim City As String = ""
        Dim District As String = ""
        Dim State As String = " "
        Dim Phone As String = ""
        Dim Mobile As String = ""
        Dim Email As String = ""
        Dim GstNo As String = ""
        Dim GstDt As String = ""
        Dim CstNo As String = ""
        Dim CstDt As String = ""
        Dim StNo As String = ""
        Dim StDt As String = ""
        Dim PanNo As String = ""
        Dim Other As String = ""
        Dim OpeBal As Double = 0
        Dim CrDr As String = ""
        Dim BilSta As String = ""
        Dim SalTp As String = ""
        Dim SalSta As String = ""
        Dim Grprate As String = ""
        Dim DueDay As Integer = 0
        Dim DuePer As Double = 0
        Dim Area As String = ""
        Dim Broker As String = ""
        Dim SalesMan As String = ""
        Dim Authnm As String = ""
        Dim Refnm As String = ""
        Dim Bankdet As String = ""
        Dim Other1 As String = ""
        Dim Other2 As String = ""
        Dim Other3 As String = ""
        Dim Other4 As String = ""
        Dim Other5 As String = ""
        Dim TableName As String = ""
        Dim Status As String = ""
        Dim SysStatus As String = ""
        Dim CdUser As Integer = 0
        Dim UserDt As String = ""
        Dim Remk As String = ""
        Dim Host As Integer = 0
        Dim Purbal As Double = 0
        Dim Purretbal As Double = 0
        Dim Salebal As Double = 0
        Dim Saleretbal As Double = 0
        Dim Receiptbal As Double = 0
        Dim Paymentbal As Double = 0
        Dim Creditlimit As Double = 0
        Dim Salelimit As Double = 0
        Dim Purchaselimit As Double = 0
        Dim SaleStaId As Integer = 0
        Dim Deactive As String = ""
        ' The remote lookup is parameterised by code, and only the first returned row is read.
        SqlS = "Select * From MstLedger Where CdLed=@CdLed"
        CmdImp = New SqlCommand(SqlS, RemoteCn)
        CmdImp.Parameters.AddWithValue("@CdLed", CdLed)
        ' Closing before opening keeps Open from failing when an earlier call left the shared
        ' connection open.
        RemoteCn.Close()
        RemoteCn.Open()
        drImp = CmdImp.ExecuteReader
        If drImp.Read Then
            LedNme = drImp("LedNme").ToString()
            FolNo = NullNum(drImp("FolioNo"))
            AccNo = NullStr(drImp("AccNo").ToString())
            AliasE = NullStr(drImp("AliasE").ToString())
            AccTy = NullStr(drImp("AccTy").ToString())
            CdGrp = NullNum(drImp("CdGrp"))
            CdSub = NullNum(drImp("CdSub"))
            Addr1 = NullStr(drImp("Address1").ToString())
            Addr2 = NullStr(drImp("Address2").ToString())
            City = NullStr(drImp("City").ToString())
            District = NullStr(drImp("District").ToString())
            State = NullStr(drImp("State").ToString())
            Phone = NullStr(drImp("Phone").ToString())
            Mobile = NullStr(drImp("Mobile").ToString())
            Email = NullStr(drImp("Email").ToString())
            GstNo = NullStr(drImp("GstNo").ToString())
            ' Dates are carried as strings through NullDat and go to the insert in that form.
            GstDt = NullDat(drImp("GstDt").ToString())
            CstNo = NullStr(drImp("CstNo").ToString())
            CstDt = NullDat(drImp("CstDt").ToString())
            StNo = NullStr(drImp("StNo").ToString())
            StDt = NullDat(drImp("StDt").ToString())
            PanNo = NullStr(drImp("PanNo").ToString())
            Other = NullStr(drImp("Other").ToString())
            ' The opening balance is deliberately not copied, so the new local account starts at
            ' zero whatever the remote balance is.
            OpeBal = 0
            CrDr = NullStr(drImp("CrDr").ToString())
            BilSta = NullStr(drImp("BilSta").ToString())
            SalTp = NullStr(drImp("SalTp").ToString())
            SalSta = NullStr(drImp("SalSta").ToString())
            Grprate = NullStr(drImp("Grprate").ToString())
            DueDay = NullNum(drImp("DueDay"))
            DuePer = NullNum(drImp("DuePer"))
            Area = NullStr(drImp("Area").ToString())
            Broker = NullStr(drImp("Broker").ToString())
            SalesMan = NullStr(drImp("SalesMan").ToString())
            Authnm = NullStr(drImp("Authnm").ToString())
            Refnm = NullStr(drImp("Refnm").ToString())
            Bankdet = NullStr(drImp("Bankdet").ToString())
            Other1 = NullStr(drImp("Other1").ToString())
            Other2 = NullStr(drImp("Other2").ToString())
            Other3 = NullStr(drImp("Other3").ToString())
            Other4 = NullStr(drImp("Other4").ToString())
            Other5 = NullStr(drImp("Other5").ToString())
            TableName = NullStr(drImp("TableName").ToString())
            Status = NullStr(drImp("Status").ToString())
            SysStatus = NullStr(drImp("SysStatus").ToString())
            CdUser = NullNum(drImp("CdUser"))
            UserDt = NullDat(drImp("UserDt").ToString())
            Remk = NullStr(drImp("Remk").ToString())
            Host = NullNum(drImp("Host"))
            ' The six running totals are also reset to zero so local totals start fresh, while the
            ' three limits below are copied as they are.
            Purbal = 0
            Purretbal = 0
            Salebal = 0
            Saleretbal = 0
            Receiptbal = 0
            Paymentbal = 0
            Creditlimit = NullNum(drImp("Creditlimit"))
            Salelimit = NullNum(drImp("Salelimit"))
            Purchaselimit = NullNum(drImp("Purchaselimit"))
            SaleStaId = NullNum(drImp("SaleStaId"))
            Deactive = NullStr(drImp("Deactive").ToString())
            ' All remote values are now held in locals, so the remote connection and its reader
            ' are released before the local work begins.
            RemoteCn.Close()
            ' Gen_Code is cleared before Insert_MstGen so a code left over from an earlier call is
            ' not read back as the sale-type id.
            Gen_Code = ""
            Call Insert_MstGen(SaleStaId, "SALE TYPE")
            ' The value Insert_MstGen leaves in Gen_Code replaces the remote SaleStaId, converted
            ' implicitly to Integer. Gen_Code is then cleared again so that at the end it carries
            ' only CdLed.
            SaleStaId = Gen_Code
            Gen_Code = ""
            ' Matching is by ledger name rather than code, because the same account can carry a
            ' different code in the local database.
            Sql = "Select CdLed From MstLedger Where LedNme =@LedNme"
            cmd2 = New SqlCommand(Sql, cn)
            cmd2.Parameters.AddWithValue("@LedNme", LedNme)
            cn.Close()
            cn.Open()
            dr2 = cmd2.ExecuteReader
            ' When the name is found, the local code is reused and the insert is skipped, so
            ' repeated calls for the same ledger add no duplicate rows.
            If dr2.Read Then
                CdLed = dr2("CdLed").ToString
                dr2.Close()
                cn.Close()
            Else
                ' When the name is not found locally, this checks whether the remote code is
                ' already used locally by a ledger with a different name; reusing it would give
                ' two ledgers the same code.
                Sql = "Select CdLed From MstLedger Where CdLed = @CdLed And LedNme<> @LedNme"
                cmd2 = New SqlCommand(Sql, cn)
                cmd2.Parameters.AddWithValue("@CdLed", CdLed)
                cmd2.Parameters.AddWithValue("@LedNme", LedNme)
                cn.Close()
                cn.Open()
                dr2 = cmd2.ExecuteReader
                If dr2.Read Then
                    ' A fresh code from Gencode() is used only in the clash case; otherwise CdLed
                    ' keeps the remote code.
                    CdLed = Gencode()
                End If
                ' The column list and the VALUES list correspond one to one in the same order.
                ' Adding a column means adding it to both lists and giving it a parameter below.
                Sql = "INSERT INTO [MstLedger]([CdLed], [FolioNo], [AccNo], [LedNmE], [AliasE], [AccTy], [CdGrp], " & _
                  "[CdSub], [Address1], [Address2], [City], [District], [State], [Phone], [Mobile], [Email], [GstNo], " & _
                  "[GstDt], [CstNo], [CstDt], [StNo], [StDt], [PanNo], [Other], [OpeBal], [CrDr], [BilSta], [SalTp], " & _
                  "[SalSta], [Grprate], [DueDay], [DuePer], [Area], [Broker], [SalesMan], [Authnm], [Refnm], [Bankdet], " & _
                  "[Other1], [Other2], [Other3], [Other4], [Other5], [TableName], [Status], [SysStatus], [CdUser], " & _
                  "[UserDt], [Remk], [Host], [Purbal], [Purretbal], [Salebal], [Saleretbal], [Receiptbal], [Paymentbal], " & _
                  "[Creditlimit], [Salelimit], [Purchaselimit], [SaleStaId], [Deactive]) " & _
                  " " & _
                  "Values(@CdLed, @FolNo, @AccNo, @LedNme, @AliasE, @AccTy, @CdGrp, " & _
                  "@CdSub, @Addr1, @Addr2, @City, @District, @State, @Phone, @Mobile, " & _
                  "@Email, @GstNo, @GstDt, @CstNo, @CstDt, @StNo, @StDt, " & _
                  "@PanNo, @Other, @OpeBal, @CrDr, @BilSta, @SalTp, @SalSta, " & _
                  "@Grprate, @DueDay, @DuePer, @Area, @Broker, @SalesMan, " & _
                  "@Authnm, @Refnm, @Bankdet, @Other1, @Other2, @Other3, @Other4," & _
                  "@Other5,@TableName, @Status, @SysStatus, @CdUser, @UserDt, @Remk, " & _
                  "@Host, @Purbal, @Purretbal, @Salebal, @Saleretbal, @Receiptbal, @Paymentbal, " & _
                  "@Creditlimit, @Salelimit, @Purchaselimit, @SaleStaId, @Deactive)"

                ' Parameters are bound by name, so their order here need not follow the VALUES
                ' list, but every @name in the SQL needs exactly one entry. AddWithValue infers
                ' the SQL type from each .NET value, so the date fields are sent as strings.
                cmd2 = New SqlCommand(Sql, cn)
                cmd2.Parameters.AddWithValue("@CdLed", CdLed)
                cmd2.Parameters.AddWithValue("@FolNo", FolNo)
                cmd2.Parameters.AddWithValue("@AccNo", AccNo)
                cmd2.Parameters.AddWithValue("@LedNme", LedNme)
                cmd2.Parameters.AddWithValue("@AliasE", AliasE)
                cmd2.Parameters.AddWithValue("@AccTy", AccTy)
                cmd2.Parameters.AddWithValue("@CdGrp", CdGrp)
                cmd2.Parameters.AddWithValue("@CdSub", CdSub)
                cmd2.Parameters.AddWithValue("@Addr1", Addr1)
                cmd2.Parameters.AddWithValue("@Addr2", Addr2)
                cmd2.Parameters.AddWithValue("@City", City)
                cmd2.Parameters.AddWithValue("@District", District)
                cmd2.Parameters.AddWithValue("@State", State)
                cmd2.Parameters.AddWithValue("@Phone", Phone)
                cmd2.Parameters.AddWithValue("@Mobile", Mobile)
                cmd2.Parameters.AddWithValue("@Email", Email)
                cmd2.Parameters.AddWithValue("@GstNo", GstNo)
                cmd2.Parameters.AddWithValue("@GstDt", GstDt)
                cmd2.Parameters.AddWithValue("@CstNo", CstNo)
                cmd2.Parameters.AddWithValue("@CstDt", CstDt)
                cmd2.Parameters.AddWithValue("@StNo", StNo)
                cmd2.Parameters.AddWithValue("@StDt", StDt)
                cmd2.Parameters.AddWithValue("@PanNo", PanNo)
                cmd2.Parameters.AddWithValue("@Other", Other)
                cmd2.Parameters.AddWithValue("@OpeBal", OpeBal)
                cmd2.Parameters.AddWithValue("@CrDr", CrDr)
                cmd2.Parameters.AddWithValue("@BilSta", BilSta)
                cmd2.Parameters.AddWithValue("@SalTp", SalTp)
                cmd2.Parameters.AddWithValue("@SalSta", SalSta)
                cmd2.Parameters.AddWithValue("@Grprate", Grprate)
                cmd2.Parameters.AddWithValue("@DueDay", DueDay)
                cmd2.Parameters.AddWithValue("@DuePer", DuePer)
                cmd2.Parameters.AddWithValue("@Area", Area)
                cmd2.Parameters.AddWithValue("@Broker", Broker)
                cmd2.Parameters.AddWithValue("@SalesMan", SalesMan)
                cmd2.Parameters.AddWithValue("@Authnm", Authnm)
                cmd2.Parameters.AddWithValue("@Refnm", Refnm)
                cmd2.Parameters.AddWithValue("@Bankdet", Bankdet)
                cmd2.Parameters.AddWithValue("@Other1", Other1)
                cmd2.Parameters.AddWithValue("@Other2", Other2)
                cmd2.Parameters.AddWithValue("@Other3", Other3)
                cmd2.Parameters.AddWithValue("@Other4", Other4)
                cmd2.Parameters.AddWithValue("@Other5", Other5)
                cmd2.Parameters.AddWithValue("@TableName", TableName)
                cmd2.Parameters.AddWithValue("@Status", Status)
                cmd2.Parameters.AddWithValue("@SysStatus", SysStatus)
                cmd2.Parameters.AddWithValue("@CdUser", CdUser)
                cmd2.Parameters.AddWithValue("@UserDt", UserDt)
                cmd2.Parameters.AddWithValue("@Remk", Remk)
                cmd2.Parameters.AddWithValue("@Host", Host)
                cmd2.Parameters.AddWithValue("@Purbal", Purbal)
                cmd2.Parameters.AddWithValue("@Purretbal", Purretbal)
                cmd2.Parameters.AddWithValue("@Salebal", Salebal)
                cmd2.Parameters.AddWithValue("@Saleretbal", Saleretbal)
                cmd2.Parameters.AddWithValue("@Receiptbal", Receiptbal)
                cmd2.Parameters.AddWithValue("@Paymentbal", Paymentbal)
                cmd2.Parameters.AddWithValue("@Creditlimit", Creditlimit)
                cmd2.Parameters.AddWithValue("@Salelimit", Salelimit)
                cmd2.Parameters.AddWithValue("@Purchaselimit", Purchaselimit)
                cmd2.Parameters.AddWithValue("@SaleStaId", SaleStaId)
                cmd2.Parameters.AddWithValue("@Deactive", Deactive)
                ' Reopening gives the insert a connection free of the reader left open by the code
                ' check above.
                cn.Close()
                cn.Open()
                cmd2.ExecuteNonQuery()
                cn.Close()
            End If
        End If

        ' Gen_Code is how the result reaches the caller. This line is also reached when no remote
        ' row was found, in which case it receives Cd unchanged.
        Gen_Code = CdLed
        SqlS = ""
        ' The remote connection is closed again because it is still open with its reader when the
        ' remote Read found no row.
        RemoteCn.Close()
    End Sub

#End Region


End Class
End Namespace
