' Copies item, general-master and tax records from the remote database on RemoteCn into the local
' one on cn. Each copy reuses a local row that already has the same name. Otherwise it inserts the
' remote row, giving it a newly generated branch code when its own code is already taken locally
' by a different name. Insert_Item first copies the item's unit, category, group, company, product
' group, location and department masters through Insert_MstGen and swaps the coded ones for their
' local codes before inserting the item. Each copy routine that gets past its null check reports
' its final local code in the shared Gen_Code field, and the readers drImp and dr2 and the
' commands CmdImp, cmd1, cmd2 and cmd are shared too, so a caller must take what it needs before
' calling the next routine. Gen_Itcd, Gen_Gen, Gen_Tax and Gencode each compute the next code for
' the current branch from the highest existing one.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes a remote CdItem and leaves the local item code in Gen_Code. When no remote row
    ''' matches, nothing is written and Gen_Code gets the given code back unchanged. A DBNull code
    ''' exits before Gen_Code is touched, so the caller then sees whatever Gen_Code already held.
    ''' </summary>
    Private Sub Insert_Item(ByVal Cd)
        If IsDBNull(Cd) Then Exit Sub
        Dim Str, StrTes, CD_TEST As String
        Str = ""
        StrTes = ""
        CD_TEST = ""
        ' Cdt starts as the remote code and may be replaced by a matching local code or a
        ' generated one; whatever it holds at Lbl is what Gen_Code reports.
        Dim Cdt As String = Cd
        Dim pu As String = ""
        Dim ItemNo As String = ""
        Dim ItemNmE As String = ""
        Dim ItemAliasE As String = ""
        Dim AlternativeItem As Integer = 0
        Dim Unit As String = ""
        Dim Pcs As Integer = 0
        Dim ItWeight As Double
        Dim ItSize As String = ""
        Dim ItCate As String = ""
        Dim ItBarCd As String = ""
        Dim ItGrCd As Integer = 0
        Dim ItSGrCd As Integer = 0
        Dim ItTxCd As Integer = 0
        Dim ItPGrCd As Integer = 0
        Dim LocNm As Integer = 0
        Dim DeptCd As Integer = 0
        Dim MinQty As Double = 0
        Dim MaxQty As Double = 0
        Dim Reorderlvl As Double = 0
        Dim DrawingNo As String = ""
        Dim ItDiscPer As Integer = 0
        Dim ItDiscAmt As Double = 0
        Dim ChkMaintStock As Byte = 0
        Dim ChkActInact As Byte = 0
        Dim ChkStopSale As Byte = 0
        Dim ChkAllDept As Byte = 0
        Dim ChkInspec As Byte = 0
        Dim ChkDailyRpt As Byte = 0
        Dim ChkWeeklyRpt As Byte = 0
        Dim ChkMonthlyRpt As Byte = 0
        Dim ImgFileNm As String = ""
        Dim ItemDesc As String = ""
        Dim PODesc As String = ""
        Dim Status As String = ""
        Dim SysStatus As String = ""
        Dim CdUser As Integer = 0
        Dim UserDt As String = ""
        Dim Host As Integer = 0
        Dim Remk As String = ""
        Dim CurrStock As Double = 0
        Dim Data As String = ""
        Dim SaleDesc As String = ""
        Dim Spec1 As String = ""
        Dim Spec2 As String = ""
        Dim Spec3 As String = ""
        Dim Spec4 As String = ""
        Dim Spec5 As String = ""
        Dim PurchaseUnit As Integer = 0
        Dim Length As Double = 0
        Dim Width As Double = 0
        Dim Height As Double = 0
        Dim Rate As Double = 0
        Dim OpQty As Double = 0
        Dim OpAmt As Double = 0
        Dim InwQty As Double = 0
        Dim InwAmt As Double = 0
        Dim IssQty As Double = 0
        Dim IssAmt As Double = 0
        Dim UnitStock As Double = 0
        Dim PurUnitStock As Double = 0
        Dim POQtyPlusMinus As String = ""
        Dim POQty As Double = 0
        Dim InwardQtyPlusMinus As String = ""
        Dim InwardQty As Double = 0
        Dim Deactive As String = ""
        ' The remote row is read through the shared CmdImp and drImp on RemoteCn. Closing before
        ' opening makes sure Open is never called on a connection that is already open, which
        ' would throw.
        Str = "Select * From MstItm Where CdItem=@CdItem"
        CmdImp = New SqlCommand(Str, RemoteCn)
        ' If(Cdt, "") sends an empty string when the caller passed Nothing, because a parameter
        ' added with a Nothing value is treated as not supplied and the command fails.
        CmdImp.Parameters.AddWithValue("@CdItem", If(Cdt, ""))
        RemoteCn.Close()
        RemoteCn.Open()
        drImp = CmdImp.ExecuteReader()
        If drImp.Read Then
            ItemNmE = NullStr(drImp("ItemNme").ToString)
            ItemNo = NullStr(drImp("ItemNo").ToString)
            pu = NullStr(drImp("OItemNo").ToString)
            ItemAliasE = NullStr(drImp("ItemAliasE").ToString)
            AlternativeItem = NullNum(drImp("AlternativeItem"))
            Unit = NullStr(drImp("Unit").ToString)
            Pcs = NullNum(drImp("Pcs"))
            ItWeight = NullNum(drImp("ItWeight"))
            ItSize = NullStr(drImp("ItSize").ToString)
            ItCate = NullStr(drImp("ItCate").ToString)
            ItBarCd = NullStr(drImp("ItBarCd").ToString)
            ItGrCd = NullNum(drImp("ItGrCd"))
            ItSGrCd = NullNum(drImp("ItSGrCd"))
            ItTxCd = NullNum(drImp("ItTxCd"))
            ItPGrCd = NullNum(drImp("ItPGrCd"))
            LocNm = NullNum(drImp("LocNm"))
            DeptCd = NullNum(drImp("DeptCd"))
            MinQty = NullNum(drImp("MinQty"))
            MaxQty = NullNum(drImp("MaxQty"))
            Reorderlvl = NullNum(drImp("Reorderlvl"))
            DrawingNo = NullStr(drImp("DrawingNo").ToString)
            ItDiscPer = NullNum(drImp("ItDiscPer"))
            ItDiscAmt = NullNum(drImp("ItDiscAmt"))
            ' The check flags are assigned straight from the reader without NullNum, so these
            ' remote columns must hold non-null values that convert to Byte.
            ChkMaintStock = drImp("ChkMaintStock")
            ChkActInact = drImp("ChkActInact")
            ChkStopSale = drImp("ChkStopSale")
            ChkAllDept = drImp("ChkAllDept")
            ChkInspec = drImp("ChkInspec")
            ChkDailyRpt = drImp("ChkDailyRpt")
            ChkWeeklyRpt = drImp("ChkWeeklyRpt")
            ChkMonthlyRpt = drImp("ChkMonthlyRpt")
            ImgFileNm = NullStr(drImp("ImgFileNm").ToString)
            ItemDesc = NullStr(drImp("ItemDesc").ToString)
            PODesc = NullStr(drImp("PODesc").ToString)
            Status = NullStr(drImp("Status").ToString)
            SysStatus = NullStr(drImp("SysStatus").ToString)
            CdUser = NullNum(drImp("CdUser"))
            UserDt = NullDat(drImp("UserDt").ToString)
            Host = NullNum(drImp("Host"))
            Remk = NullStr(drImp("Remk").ToString)
            CurrStock = NullNum(drImp("CurrStock"))
            Data = NullStr(drImp("Data").ToString)
            SaleDesc = NullStr(drImp("SaleDesc").ToString)
            Spec1 = NullStr(drImp("Spec1").ToString)
            Spec2 = NullStr(drImp("Spec2").ToString)
            Spec3 = NullStr(drImp("Spec3").ToString)
            Spec4 = NullStr(drImp("Spec4").ToString)
            Spec5 = NullStr(drImp("Spec5").ToString)
            Length = NullNum(drImp("Length"))
            Width = NullNum(drImp("Width"))
            Height = NullNum(drImp("Height"))
            Rate = NullNum(drImp("Rate"))
            ' Opening, inward, issue and per-unit stock figures and the PO and inward quantities
            ' are not taken from the remote row, so the local item starts with them at zero, while
            ' CurrStock is carried over as read.
            OpQty = 0
            OpAmt = 0
            InwQty = 0
            InwAmt = 0
            IssQty = 0
            IssAmt = 0
            UnitStock = 0
            PurUnitStock = 0
            POQtyPlusMinus = NullStr(drImp("POQtyPlusMinus").ToString)
            POQty = 0
            InwardQtyPlusMinus = NullStr(drImp("InwardQtyPlusMinus").ToString)
            InwardQty = 0
            Deactive = NullStr(drImp("Deactive").ToString)

            ' Every remote field needed later is already in a local variable, so the remote read
            ' can end here. The Insert_MstGen calls below reuse drImp and RemoteCn for their own
            ' reads.
            RemoteCn.Close()


            ' Unit and category are stored on the item as names, so their remote MstId is looked
            ' up by name only to make sure the master exists locally. The Gen_Code these two calls
            ' leave behind is discarded and the item keeps the names.
            cmd1 = New SqlCommand("Select MstId From Mstgen Where MstName = 'UNIT' and  Name = @Name", RemoteCn)
            cmd1.Parameters.AddWithValue("@Name", Unit)
            RemoteCn.Open()
            Insert_MstGen(cmd1.ExecuteScalar, "UNIT")
            RemoteCn.Close()
            cmd1 = New SqlCommand("Select MstId From Mstgen Where MstName = 'ITEM CATEGORY' and  Name = @Name", RemoteCn)
            cmd1.Parameters.AddWithValue("@Name", ItCate)
            RemoteCn.Open()
            Insert_MstGen(cmd1.ExecuteScalar, "ITEM CATEGORY")
            RemoteCn.Close()

            ' Group, company, product group, location and department are stored as master codes.
            ' Each call copies the remote master and Gen_Code brings back the local MstId, which
            ' replaces the remote code on the item. Example: a remote ItGrCd of 50003 whose name
            ' already exists locally under 120007 becomes 120007. A code with no remote master
            ' comes back unchanged.
            Gen_Code = ""
            Insert_MstGen(ItGrCd, "ITEM GROUP")
            ItGrCd = Gen_Code : Gen_Code = ""
            Gen_Code = ""

            Insert_MstGen(ItSGrCd, "COMPANY NAME")
            ItSGrCd = Gen_Code : Gen_Code = ""
            Gen_Code = ""

            Insert_MstGen(ItPGrCd, "PRODUCT GROUP")
            ItPGrCd = Gen_Code : Gen_Code = ""
            Gen_Code = ""

            Insert_MstGen(LocNm, "LOCATION")
            LocNm = Gen_Code : Gen_Code = ""
            Gen_Code = ""

            Insert_MstGen(DeptCd, "DEPARTMENT")
            DeptCd = Gen_Code : Gen_Code = ""

            ' A local item with the same name wins: its code is reported and nothing is inserted,
            ' so importing the same item again does not create a second row with that name.
            StrTes = "Select CdItem From MstItm Where ItemNme =@ItemNme"
            cmd2 = New SqlCommand(StrTes, cn)
            cmd2.Parameters.AddWithValue("@ItemNme", ItemNmE)
            cn.Close()
            cn.Open()
            dr2 = cmd2.ExecuteReader()
            If dr2.Read Then
                Cdt = dr2("CdItem").ToString
                dr2.Close()
                cn.Close()
                GoTo Lbl
            End If

            ' Reached only when the name is new locally. If the remote code is already used
            ' locally by a different name, Gen_Itcd supplies a fresh branch code so the insert
            ' does not collide; otherwise the remote code is kept.
            StrTes = "Select CdItem From MstItm Where CdItem = @CdItem And ItemNme<> @ItemNme"
            cmd2 = New SqlCommand(StrTes, cn)
            cmd2.Parameters.AddWithValue("@CdItem", If(Cdt, ""))
            cmd2.Parameters.AddWithValue("@ItemNme", ItemNmE)
            cn.Close()
            cn.Open()
            dr2 = cmd2.ExecuteReader()
            If dr2.Read Then
                Cdt = Gen_Itcd()
            End If

            ' The column list and the VALUES list are in the same order, and each placeholder gets
            ' one AddWithValue below. AddWithValue infers the SQL type from each local's .NET
            ' type, so changing a local's type changes the parameter's type.
            StrTes = "INSERT INTO [MstItm]([CdItem], [ItemNo], [OItemNo], [ItemNmE], " & _
                    "[ItemAliasE], [AlternativeItem], [Unit], [Pcs], [ItWeight], [ItSize], " & _
                    "[ItCate], [ItBarCd], [ItGrCd], [ItSGrCd], [ItTxCd], [ItPGrCd], [LocNm], " & _
                    "[DeptCd], [MinQty], [MaxQty], [Reorderlvl], [DrawingNo], [ItDiscPer], " & _
                    "[ItDiscAmt], [ChkMaintStock], [ChkActInact], [ChkStopSale], [ChkAllDept], " & _
                    "[ChkInspec], [ChkDailyRpt], [ChkWeeklyRpt], [ChkMonthlyRpt], [ImgFileNm], " & _
                    "[ItemDesc], [PODesc], [Status], [SysStatus], [Remk], [CurrStock], [Data], " & _
                    "[SaleDesc], [Spec1], [Spec2], [Spec3], [Spec4], [Spec5], [PurchaseUnit], " & _
                    "[Length], [Width], [Height], [Rate], [OpQty], [OpAmt], [InwQty], [InwAmt], " & _
                    "[IssQty], [IssAmt], [UnitStock], [PurUnitStock], [POQtyPlusMinus], " & _
                    "[POQty], [InwardQtyPlusMinus], [InwardQty], [Deactive]) VALUES( @CdItem, @ItemNo, @OItemNo, @ItemNmE, " & _
                    "@ItemAliasE, @AlternativeItem, @Unit, @Pcs, @ItWeight, @ItSize, " & _
                    "@ItCate, @ItBarCd, @ItGrCd, @ItSGrCd, @ItTxCd, @ItPGrCd, @LocNm, " & _
                    "@DeptCd, @MinQty, @MaxQty, @Reorderlvl, @DrawingNo, @ItDiscPer, " & _
                    "@ItDiscAmt, @ChkMaintStock, @ChkActInact, @ChkStopSale, @ChkAllDept, " & _
                    "@ChkInspec, @ChkDailyRpt, @ChkWeeklyRpt, @ChkMonthlyRpt, @ImgFileNm, " & _
                    "@ItemDesc, @PODesc, @Status, @SysStatus, @Remk, @CurrStock, @Data, " & _
                    "@SaleDesc, @Spec1, @Spec2, @Spec3, @Spec4, @Spec5, @PurchaseUnit, " & _
                    "@Length, @Width, @Height, @Rate, @OpQty, @OpAmt, @InwQty, @InwAmt, " & _
                    "@IssQty, @IssAmt, @UnitStock, @PurUnitStock, @POQtyPlusMinus, " & _
                    "@POQty, @InwardQtyPlusMinus, @InwardQty, @Deactive)"

            cmd2 = New SqlCommand(StrTes, cn)
            cmd2.Parameters.AddWithValue("@CdItem", If(Cdt, ""))
            cmd2.Parameters.AddWithValue("@ItemNo", ItemNo)
            cmd2.Parameters.AddWithValue("@OItemNo", pu)
            cmd2.Parameters.AddWithValue("@ItemNmE", ItemNmE)
            cmd2.Parameters.AddWithValue("@ItemAliasE", ItemAliasE)
            cmd2.Parameters.AddWithValue("@AlternativeItem", AlternativeItem)
            cmd2.Parameters.AddWithValue("@Unit", Unit)
            cmd2.Parameters.AddWithValue("@Pcs", Pcs)
            cmd2.Parameters.AddWithValue("@ItWeight", ItWeight)
            cmd2.Parameters.AddWithValue("@ItSize", ItSize)
            cmd2.Parameters.AddWithValue("@ItCate", ItCate)
            cmd2.Parameters.AddWithValue("@ItBarCd", ItBarCd)
            cmd2.Parameters.AddWithValue("@ItGrCd", ItGrCd)
            cmd2.Parameters.AddWithValue("@ItSGrCd", ItSGrCd)
            ' ItTxCd is not run through any master copy and is inserted with its remote value.
            cmd2.Parameters.AddWithValue("@ItTxCd", ItTxCd)
            cmd2.Parameters.AddWithValue("@ItPGrCd", ItPGrCd)
            cmd2.Parameters.AddWithValue("@LocNm", LocNm)
            cmd2.Parameters.AddWithValue("@DeptCd", DeptCd)
            cmd2.Parameters.AddWithValue("@MinQty", MinQty)
            cmd2.Parameters.AddWithValue("@MaxQty", MaxQty)
            cmd2.Parameters.AddWithValue("@Reorderlvl", Reorderlvl)
            cmd2.Parameters.AddWithValue("@DrawingNo", DrawingNo)
            cmd2.Parameters.AddWithValue("@ItDiscPer", ItDiscPer)
            cmd2.Parameters.AddWithValue("@ItDiscAmt", ItDiscAmt)
            cmd2.Parameters.AddWithValue("@ChkMaintStock", ChkMaintStock)
            cmd2.Parameters.AddWithValue("@ChkActInact", ChkActInact)
            cmd2.Parameters.AddWithValue("@ChkStopSale", ChkStopSale)
            cmd2.Parameters.AddWithValue("@ChkAllDept", ChkAllDept)
            cmd2.Parameters.AddWithValue("@ChkInspec", ChkInspec)
            cmd2.Parameters.AddWithValue("@ChkDailyRpt", ChkDailyRpt)
            cmd2.Parameters.AddWithValue("@ChkWeeklyRpt", ChkWeeklyRpt)
            cmd2.Parameters.AddWithValue("@ChkMonthlyRpt", ChkMonthlyRpt)
            cmd2.Parameters.AddWithValue("@ImgFileNm", ImgFileNm)
            cmd2.Parameters.AddWithValue("@ItemDesc", ItemDesc)
            cmd2.Parameters.AddWithValue("@PODesc", PODesc)
            cmd2.Parameters.AddWithValue("@Status", Status)
            cmd2.Parameters.AddWithValue("@SysStatus", SysStatus)
            cmd2.Parameters.AddWithValue("@Remk", Remk)
            cmd2.Parameters.AddWithValue("@CurrStock", CurrStock)
            cmd2.Parameters.AddWithValue("@Data", Data)
            cmd2.Parameters.AddWithValue("@SaleDesc", SaleDesc)
            cmd2.Parameters.AddWithValue("@Spec1", Spec1)
            cmd2.Parameters.AddWithValue("@Spec2", Spec2)
            cmd2.Parameters.AddWithValue("@Spec3", Spec3)
            cmd2.Parameters.AddWithValue("@Spec4", Spec4)
            cmd2.Parameters.AddWithValue("@Spec5", Spec5)
            ' PurchaseUnit is never read from the remote row, so it is always inserted as 0.
            cmd2.Parameters.AddWithValue("@PurchaseUnit", PurchaseUnit)
            cmd2.Parameters.AddWithValue("@Length", Length)
            cmd2.Parameters.AddWithValue("@Width", Width)
            cmd2.Parameters.AddWithValue("@Height", Height)
            cmd2.Parameters.AddWithValue("@Rate", Rate)
            cmd2.Parameters.AddWithValue("@OpQty", OpQty)
            cmd2.Parameters.AddWithValue("@OpAmt", OpAmt)
            cmd2.Parameters.AddWithValue("@InwQty", InwQty)
            cmd2.Parameters.AddWithValue("@InwAmt", InwAmt)
            cmd2.Parameters.AddWithValue("@IssQty", IssQty)
            cmd2.Parameters.AddWithValue("@IssAmt", IssAmt)
            cmd2.Parameters.AddWithValue("@UnitStock", UnitStock)
            cmd2.Parameters.AddWithValue("@PurUnitStock", PurUnitStock)
            cmd2.Parameters.AddWithValue("@POQtyPlusMinus", POQtyPlusMinus)
            cmd2.Parameters.AddWithValue("@POQty", POQty)
            cmd2.Parameters.AddWithValue("@InwardQtyPlusMinus", InwardQtyPlusMinus)
            cmd2.Parameters.AddWithValue("@InwardQty", InwardQty)
            cmd2.Parameters.AddWithValue("@Deactive", Deactive)
            cn.Close()
            cn.Open()
            cmd2.ExecuteNonQuery()
            cn.Close()
        End If
' The reuse path, the insert path and a missing remote row all end here, so after the null check
' Gen_Code always equals the final Cdt.
Lbl:    Gen_Code = Cdt

        Str = ""
        RemoteCn.Close()

    End Sub

    ''' <summary>
    ''' Copies one general-master row, identified by category (Cata) and code (Cd), from remote to
    ''' local and leaves the local MstId in Gen_Code. It exits without touching Gen_Code for a
    ''' DBNull code or a DBNull or empty category. A code with no remote row comes back unchanged.
    ''' </summary>
    Private Sub Insert_MstGen(ByVal Cd, ByVal Cata)
        If IsDBNull(Cd) Then Exit Sub
        If IsDBNull(Cata) Or Cata = "" Then Exit Sub
        Dim Str, StrTes, CD_TEST As String
        Str = ""
        StrTes = ""
        CD_TEST = ""
        Dim Cad As String = Cata
        ' A caller may pass Nothing, for example from an ExecuteScalar that found no row. Cdt is
        ' then Nothing, and the query below sends an empty string as the code.
        Dim Cdt As String = Cd
        Dim MstID As Integer = 0
        Dim Name As String = ""
        Dim Status As String = ""
        Dim SysStatus As String = ""
        Dim CdUser As Integer = 0
        Dim UserDt As String = ""
        Dim Host As Integer = 0

        ' Unlike in Insert_Item, drImp stays open through the local lookups and the insert,
        ' because the insert reads its values straight from it. The local work, including Gen_Gen,
        ' runs on cn, so RemoteCn is left alone until the end.
        Str = "select * from mstgen where MStName = @MStName and MstId=@MstId"
        CmdImp = New SqlCommand(Str, RemoteCn)
        CmdImp.Parameters.AddWithValue("@MStName", Cad)
        CmdImp.Parameters.AddWithValue("@MstId", If(Cdt, ""))
        RemoteCn.Close()
        RemoteCn.Open()
        drImp = CmdImp.ExecuteReader()
        If drImp.Read Then
            MstID = NullNum(drImp("MstID"))
            Status = NullStr(drImp("Status").ToString)
            SysStatus = NullStr(drImp("SysStatus").ToString)
            CdUser = NullNum(drImp("CdUser"))
            UserDt = NullDat(drImp("UserDt").ToString)
            Host = NullNum(drImp("Host"))
            ' Matching is by name within the same category: when a local entry exists, its MstId
            ' is reported and nothing is inserted.
            StrTes = "select MstId from mstgen where MStName = @MStName and Name=@Name"
            cmd2 = New SqlCommand(StrTes, cn)
            cmd2.Parameters.AddWithValue("@MStName", Cad)
            cmd2.Parameters.AddWithValue("@Name", NullStr(drImp("Name").ToString))
            cn.Close()
            cn.Open()
            dr2 = cmd2.ExecuteReader()
            If dr2.Read Then
                Cdt = dr2("MstId").ToString
                dr2.Close()
                cn.Close()
                GoTo Lbl
            End If
            ' Only reached when the name is new locally. If the remote MstId is already used in
            ' this category by a different name, Gen_Gen picks the next code for the branch;
            ' otherwise the remote MstId is kept.
            StrTes = "select MstId from mstgen where MStName = @MStName and MstId=@MstId and Name<>@Name"
            cmd2 = New SqlCommand(StrTes, cn)
            cmd2.Parameters.AddWithValue("@MStName", Cad)
            cmd2.Parameters.AddWithValue("@MstId", If(Cdt, ""))
            cmd2.Parameters.AddWithValue("@Name", NullStr(drImp("Name").ToString))
            cn.Close()
            cn.Open()
            dr2 = cmd2.ExecuteReader()
            If dr2.Read Then
                Cdt = Gen_Gen(Cata)
            End If

            ' MstName is copied from the remote row, which the first query tied to Cata, so the
            ' new row lands in the same category it was looked up under.
            StrTes = "INSERT INTO MstGen([MstID], [Name], [NameGuj], [MstName], [Det1Eng], [Det1Guj], [Det2Eng], [Det2Guj], [Det3Eng], [Det3Guj],[Remk]) " & _
                     " VALUES(@MstID, @Name, @NameGuj, @MstName, @Det1Eng, @Det1Guj, @Det2Eng, @Det2Guj, @Det3Eng, @Det3Guj, @Remk)"
            cmd2 = New SqlCommand(StrTes, cn)
            cmd2.Parameters.AddWithValue("@MstID", Cdt)
            cmd2.Parameters.AddWithValue("@Name", NullStr(drImp("Name").ToString))
            cmd2.Parameters.AddWithValue("@NameGuj", NullStr(drImp("NameGuj").ToString))
            cmd2.Parameters.AddWithValue("@MstName", NullStr(drImp("MstName").ToString))
            cmd2.Parameters.AddWithValue("@Det1Eng", NullStr(drImp("Det1Eng").ToString))
            cmd2.Parameters.AddWithValue("@Det1Guj", NullStr(drImp("Det1Guj").ToString))
            cmd2.Parameters.AddWithValue("@Det2Eng", NullStr(drImp("Det2Eng").ToString))
            cmd2.Parameters.AddWithValue("@Det2Guj", NullStr(drImp("Det2Guj").ToString))
            cmd2.Parameters.AddWithValue("@Det3Eng", NullStr(drImp("Det3Eng").ToString))
            cmd2.Parameters.AddWithValue("@Det3Guj", NullStr(drImp("Det3Guj").ToString))
            cmd2.Parameters.AddWithValue("@Remk", NullStr(drImp("Remk").ToString))
            cn.Close()
            cn.Open()
            cmd2.ExecuteNonQuery()
            cn.Close()
        End If
' Every path past the first checks ends here, so Gen_Code carries the reused, kept or generated
' MstId.
Lbl:    Gen_Code = Cdt
        Str = ""
        RemoteCn.Close()
    End Sub

    ''' <summary>
    ''' Returns the next ledger code for the current branch: the highest CdLed whose quotient by
    ''' 10000 equals branch, plus one, or branch followed by 0001 when there is none. Example:
    ''' branch 12 with no ledgers gives 120001, and a highest code of 120045 gives 120046. Unlike
    ''' Gen_Itcd, it does not set Gen_Code.
    ''' </summary>
    Public Function Gencode() As String
        Dim maxid As String = ""
        Try
            cn.Close()
            Dim cmd As New SqlCommand("select top 1 CdLed from MstLedger where CdLed/10000=@Branch order by CdLed desc ", cn)
            cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
            cn.Open()
            Dim str As String = ""
            ' Convert.ToString turns the Nothing that ExecuteScalar returns for an empty result
            ' into an empty string, which selects the first-code branch below.
            str = Convert.ToString(cmd.ExecuteScalar)
            If str = "" Then
                maxid = Convert.ToString(branch) & "0001"
            Else
                maxid = Convert.ToString(Convert.ToInt64(str) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ' Throw rethrows the same exception with its original stack trace, so callers see the
            ' database error unchanged.
            Throw
        End Try
        Return maxid
    End Function
    ' function for code of product
    Private Function Gen_Itcd() As String
        ' Item codes carry six digits after the branch, so the filter keeps codes whose quotient
        ' by 1000000 equals branch. Example: branch 3 with no items gives 3000001, and a highest
        ' code of 3000045 gives 3000046.
        cmd = New SqlCommand("select TOP 1 CdItem as maxcd from MstItm where CdItem/1000000=@Branch order by CdItem desc", cn)
        cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
        cn.Close()
        cn.Open()
        Dim str As String = Convert.ToString(cmd.ExecuteScalar)
        If str.ToString = "" Then
            Gen_Itcd = Convert.ToString(branch) & "000001"
        Else
            ' The highest code is parsed as a Double, incremented and formatted back, so the
            ' stored code must be numeric text.
            Gen_Itcd = Convert.ToString(CDbl(str) + 1)
        End If
        cn.Close()
        ' Gen_Code is also set here, converted to Int32, so a generated item code must fit in
        ' Int32. Insert_Item later sets Gen_Code to this same code at Lbl.
        Gen_Code = Convert.ToInt32(Gen_Itcd)
        Return Gen_Itcd
    End Function

    ''' <summary>
    ''' Copies one tax row, identified by its code, from remote to local and leaves the local code
    ''' in Gen_Code. It reuses a local tax of the same name, or inserts the remote name and alias
    ''' under the remote code, or under a code from Gen_Tax if the remote code is taken by a
    ''' different name.
    ''' </summary>
    Private Sub Insert_MstTax(ByVal Cd)
        If IsDBNull(Cd) Then Exit Sub
        Dim Str, StrTes, CD_TEST As String
        Str = ""
        StrTes = ""
        CD_TEST = ""
        Dim Cdt As String = Cd

        Dim TaxNme As String = ""
        Dim TaxAliase As String = ""

        Str = "select * from MstTax where TaxCd = @TaxCd"
        CmdImp = New SqlCommand(Str, RemoteCn)
        CmdImp.Parameters.AddWithValue("@TaxCd", If(Cdt, ""))
        RemoteCn.Close()
        RemoteCn.Open()
        drImp = CmdImp.ExecuteReader()
        If drImp.Read Then
            TaxNme = NullStr(drImp("TaxNme").ToString)
            ' The alias is read through NullNum rather than NullStr and kept in a String, so it is
            ' carried as numeric text.
            TaxAliase = NullNum(drImp("TaxAliase"))
            ' Both remote fields are already in locals, so RemoteCn is closed before the local
            ' work on cn.
            RemoteCn.Close()

            StrTes = "select TaxCd from MstTax where TaxNme = @TaxNme"
            cmd2 = New SqlCommand(StrTes, cn)
            cmd2.Parameters.AddWithValue("@TaxNme", TaxNme)
            cn.Close()
            cn.Open()
            dr2 = cmd2.ExecuteReader()
            ' A local tax with the same name wins: its code is reported and no insert happens.
            If dr2.Read Then
                Cdt = dr2("TaxCd").ToString
                dr2.Close()
                cn.Close()
                GoTo Lbl
            End If

            StrTes = "select CdTax from MstTax where CdTax = @CdTax and TaxNme <> @TaxNme"
            cmd2 = New SqlCommand(StrTes, cn)
            cmd2.Parameters.AddWithValue("@CdTax", If(Cdt, ""))
            cmd2.Parameters.AddWithValue("@TaxNme", TaxNme)
            cn.Close()
            cn.Open()
            dr2 = cmd2.ExecuteReader()
            ' Only when the name is new locally and the remote code is already used by a different
            ' name does Gen_Tax supply the next branch code; otherwise the remote code is kept.
            If dr2.Read Then
                Cdt = Gen_Tax()
            End If

            StrTes = "INSERT INTO MstTax([CdTAx], [TaxNme], [TaxAliase]) " & _
                     " VALUES(@CdTax, @TaxNme, @TaxAliase)"
            cmd2 = New SqlCommand(StrTes, cn)
            cmd2.Parameters.AddWithValue("@CdTax", Cdt)
            cmd2.Parameters.AddWithValue("@TaxNme", TaxNme)
            cmd2.Parameters.AddWithValue("@TaxAliase", TaxAliase)
            cn.Close()
            cn.Open()
            cmd2.ExecuteNonQuery()
            cn.Close()
        End If
' Every path past the null check ends here, so Gen_Code holds the reused, kept or generated tax
' code.
Lbl:    Gen_Code = Cdt
        Str = ""
        RemoteCn.Close()
    End Sub
    ' function for code of general master
    Public Function Gen_Gen(ByVal Cata) As String
        ' Next MstID for one category within the branch: the highest MstID in that category whose
        ' integer quotient by 10000 equals branch, plus one, or branch followed by 0001 when there
        ' is none. Example: branch 12 with a highest ITEM GROUP code of 120045 gives 120046.
        ' Numbering is per category, so two categories can each own 120001.
        cmd = New SqlCommand("select TOP 1 MstID as maxid from MstGen where MstName=@MstName and MstID/10000=@Branch order by MstID desc", cn)
        cmd.Parameters.AddWithValue("@MstName", Cata)
        cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
        cn.Close()
        cn.Open()
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        If Not dr.Read Then
            Gen_Gen = Convert.ToString(branch) & "0001"
        Else
            ' GetInt32 reads the highest MstID as an int, and the result is returned as text for
            ' Insert_MstGen to insert as the new code.
            Gen_Gen = Convert.ToString(dr.GetInt32(0) + 1)
        End If
        cn.Close()
    End Function

    ' function for code of tax
    Public Function Gen_Tax() As String
        ' Same scheme for tax codes, but shared across all taxes of the branch: branch 12 with no
        ' taxes gives 120001, and a highest CdTax of 120009 gives 120010.
        cmd = New SqlCommand("select TOP 1 CdTax as maxid from MstTax where CdTax/10000=@Branch order by CdTax desc ", cn)
        cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
        cn.Close()
        cn.Open()
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        If Not dr.Read Then
            Gen_Tax = Convert.ToString(branch) & "0001"
        Else
            Gen_Tax = Convert.ToString(dr.GetInt32(0) + 1)
        End If
        cn.Close()
    End Function

End Class
End Namespace
