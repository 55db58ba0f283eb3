' Keeps the database behind the main window in the shape the program expects, and holds the
' window's placement settings and its two exit commands. On the database side it creates or alters
' stored procedures, creates missing tables and adds missing columns. Every database step follows
' one path: SQL text is built in the shared sql field, wrapped in a new command held in cmd, and
' run while the connection cn (or cnpur for sp_mstled) is opened just for that call. Because sql
' and cmd are shared fields, each step overwrites the previous step's text and command, so the
' steps must run one after another. The ALTER steps need their procedures to exist already, the
' CREATE step needs its procedure to be absent, and the table and column steps check for existence
' themselves so they can be repeated.
Namespace Inventory
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    Private Sub Create_sp_mstled()
        ' sql is a shared field, so it is reset before building. Otherwise leftover text from an
        ' earlier step would sit ahead of CREATE PROCEDURE, which SQL Server requires to be the
        ' first statement of its batch.
        sql = ""
        sql = sql & "CREATE PROCEDURE sp_mstled" & vbCrLf
        ' @etyp selects the action: 'I' inserts, 'U' updates and 'D' deletes. Each of the three IF
        ' blocks below is tested on its own, so any other value passes through all of them and the
        ' procedure changes nothing.
        sql = sql & "@etyp varchar(3)," & vbCrLf
        ' @CdLed is the row key: the insert stores it, while update and delete use it only in
        ' their WHERE clause, so an update never changes a ledger's code.
        sql = sql & "@CdLed int," & vbCrLf
        sql = sql & "@CdGrp int," & vbCrLf
        sql = sql & "@CdSub int," & vbCrLf
        sql = sql & "@CdBro int," & vbCrLf
        sql = sql & "@CdSal int," & vbCrLf
        sql = sql & "@CdRate varchar(3)," & vbCrLf
        sql = sql & "@LedNm varchar(30)," & vbCrLf
        sql = sql & "@LedAlias varchar(30)," & vbCrLf
        sql = sql & "@AccTp nvarchar(2)," & vbCrLf
        sql = sql & "@GstNo varchar(50)," & vbCrLf
        ' The smalldatetime parameters hold only whole minutes within the years 1900 to 2079, so
        ' seconds are rounded away and dates outside that range make the call fail.
        sql = sql & "@GstDt smalldatetime," & vbCrLf
        sql = sql & "@CstNo varchar(50)," & vbCrLf
        sql = sql & "@CstDt smalldatetime," & vbCrLf
        sql = sql & "@StNo varchar(50)," & vbCrLf
        sql = sql & "@StDt smalldatetime," & vbCrLf
        sql = sql & "@PanNo varchar(50)," & vbCrLf
        sql = sql & "@BankDet varchar(50)," & vbCrLf
        sql = sql & "@AreaNm varchar(50)," & vbCrLf
        sql = sql & "@OpeBal money ," & vbCrLf
        sql = sql & "@CloBal money," & vbCrLf
        sql = sql & "@TotCr money," & vbCrLf
        sql = sql & "@TotDr money," & vbCrLf
        sql = sql & "@CurBal money," & vbCrLf
        sql = sql & "@DueDay tinyint ," & vbCrLf
        sql = sql & "@DuePer smallmoney ," & vbCrLf
        sql = sql & "@BilSta varchar(1)," & vbCrLf
        sql = sql & "@SalTp tinyint," & vbCrLf
        sql = sql & "@SalSta varchar(12)," & vbCrLf
        sql = sql & "@RefNm varchar(30)," & vbCrLf
        sql = sql & "@A1 varchar(50)," & vbCrLf
        sql = sql & "@A2 varchar(50)," & vbCrLf
        sql = sql & "@A3 varchar(50)," & vbCrLf
        sql = sql & "@A4 varchar(50)," & vbCrLf
        sql = sql & "@A5 varchar(50)," & vbCrLf
        sql = sql & "@A6 varchar(50)," & vbCrLf
        sql = sql & "@A7 varchar(50)," & vbCrLf
        sql = sql & "@B1 varchar(50)," & vbCrLf
        sql = sql & "@T1 varchar(50)," & vbCrLf
        sql = sql & "@T2 varchar(50), " & vbCrLf
        sql = sql & "@T3 varchar(50)," & vbCrLf
        sql = sql & "@T4 varchar(50), " & vbCrLf
        sql = sql & "@T5 varchar(50), " & vbCrLf
        sql = sql & "@N1 money, " & vbCrLf
        sql = sql & "@N2 money, " & vbCrLf
        sql = sql & "@N3 money," & vbCrLf
        sql = sql & "@GrpSta tinyint," & vbCrLf
        sql = sql & "@Status varchar(1)," & vbCrLf
        sql = sql & "@SysStatus varchar(1)," & vbCrLf
        sql = sql & "@CdUser int," & vbCrLf
        sql = sql & "@UserDt smalldatetime, " & vbCrLf
        sql = sql & "@Remk varchar(50)," & vbCrLf
        sql = sql & "@Dist varchar(50)," & vbCrLf
        sql = sql & "@State varchar(50)," & vbCrLf
        ' @EStatus is the last parameter and has no trailing comma; adding a parameter after it
        ' means adding the comma here too.
        sql = sql & "@EStatus tinyint" & vbCrLf
        ' Every piece ends with vbCrLf because without a separator neighbouring pieces would run
        ' together, e.g. the last type and this keyword would become the single invalid word
        ' "tinyintas".
        sql = sql & "as" & vbCrLf
        sql = sql & "IF @etyp = 'I' " & vbCrLf
        sql = sql & " begin" & vbCrLf
        ' The column list and the VALUES list are matched by position, so a column added here must
        ' go at the same place in the next line, or values shift into the wrong columns.
        sql = sql & "INSERT INTO MstLed (CdLed,CdGrp,CdSub,CdBro,CdSal,CdRate,LedNm,LedAlias,AccTp, GstNo,GstDt,CstNo,CstDt,StNo,StDt,PanNo,BankDet,AreaNm,OpeBal,CloBal, TotCr,TotDr,CurBal,DueDay,DuePer,BilSta,SalTp,SalSta,RefNm, A1,A2,A3,A4,A5,A6,A7,B1,T1,T2,T3,T4,T5,N1,N2,N3,GrpSta,Status, SysStatus, CdUser, UserDt, Remk, Dist, State, EStatus )" & vbCrLf
        sql = sql & "VALUES(@CdLed,@CdGrp,@CdSub,@CdBro,@CdSal,@CdRate,@LedNm,@LedAlias,@AccTp, @GstNo,@GstDt,@CstNo,@CstDt,@StNo,@StDt,@PanNo,@BankDet,@AreaNm,@OpeBal,@CloBal, @TotCr,@TotDr,@CurBal,@DueDay,@DuePer,@BilSta,@SalTp,@SalSta,@RefNm, @A1,@A2,@A3,@A4,@A5,@A6,@A7,@B1,@T1,@T2,@T3,@T4,@T5,@N1,@N2,@N3,@GrpSta,@Status, @SysStatus,@CdUser,@UserDt,@Remk,@Dist,@State,@EStatus )" & vbCrLf
        sql = sql & "End" & vbCrLf
        sql = sql & "IF @etyp = 'U' " & vbCrLf
        sql = sql & " begin" & vbCrLf
        ' The update rewrites every column except CdLed from its parameter, so callers must pass
        ' all current values and not only the changed ones; a parameter passed as NULL clears its
        ' column.
        sql = sql & "update mstled set CdGrp = @CdGrp, CdSub = @CdSub, CdBro = @CdBro, CdSal = @CdSal, CdRate = @CdRate, LedNm = @LedNm, LedAlias = @LedAlias, AccTp = @AccTp,GstNo = @GstNo, GstDt = @GstDt, CstNo = @CstNo, CstDt = @CstDt, StNo =@StNo, StDt =@StDt, PanNo = @PanNo, BankDet = @BankDet, AreaNm =@AreaNm, OpeBal = @OpeBal, CloBal = @CloBal, TotCr = @TotCr, TotDr = @TotDr, CurBal = @CurBal, DueDay = @DueDay, DuePer = @DuePer, BilSta = @BilSta, SalTp = @SalTp, SalSta = @SalSta, RefNm = @RefNm, A1 = @A1, A2 = @A2, A3 = @A3, A4 = @A4, A5 = @A5, A6 = @A6, A7 = @A7, B1 = @B1, T1 = @T1, T2 = @T2, T3 = @T3, T4 = @T4, T5 = @T5, N1 = @N1, N2 = @N2, N3 = @N3, GrpSta = @GrpSta, Status = @Status, SysStatus = @SysStatus, CdUser = @CdUser, UserDt = @UserDt, Remk = @Remk, Dist = @Dist, State = @State, EStatus = @EStatus where cdled = @Cdled" & vbCrLf
        sql = sql & "End" & vbCrLf
        sql = sql & "IF @etyp = 'D' " & vbCrLf
        sql = sql & " begin" & vbCrLf
        ' A code that matches no row deletes nothing and raises no error.
        sql = sql & "delete from mstled where cdled = @Cdled" & vbCrLf
        ' A procedure body runs to the end of its batch, so anything appended to sql after this
        ' End would become part of sp_mstled.
        sql = sql & "End" & vbCrLf
        pur_Save()
        ' pur_Save runs first; then cnpur is closed and reopened. SqlConnection.Close does nothing
        ' on a closed connection while Open on an open one throws, so this pair always yields
        ' exactly one fresh open connection whatever state was left before.
        cnpur.Close()
        cnpur.Open()
        cmd = New SqlClient.SqlCommand(sql, cnpur)
        ' cnpur stays open after this call, so the next code to use cnpur finds it open.
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Replaces the definitions of three procedures on cn: insupdledger inserts or updates a
    ''' MstLedger row, getmaster lists master names, and ins inserts or updates a MstItm row. ALTER
    ''' PROCEDURE needs each procedure to exist. If one is missing, its ExecuteNonQuery throws and
    ''' nothing here catches it, so the procedures after it are not altered.
    ''' </summary>
    Private Sub CreateAlterProc()

        sql = ""
        sql = "ALTER PROCEDURE insupdledger" & vbCrLf
        ' These names and types are the contract with callers: a caller that omits a parameter
        ' here or sends one not declared here gets an error from SQL Server.
        sql = sql & "@CdLed bigint," & vbCrLf
        sql = sql & "@AccNo varchar(50)," & vbCrLf
        sql = sql & "@LedNme varchar(50)," & vbCrLf
        sql = sql & "@Aliase varchar(50)," & vbCrLf
        sql = sql & "@AccTy char(2)," & vbCrLf
        sql = sql & "@CdGrp bigint," & vbCrLf
        sql = sql & "@CdSub bigint," & vbCrLf
        sql = sql & "@Address1 varchar(50)," & vbCrLf
        sql = sql & "@Address2 varchar(50)," & vbCrLf
        sql = sql & "@City varchar(50)," & vbCrLf
        sql = sql & "@District varchar(50)," & vbCrLf
        sql = sql & "@State varchar(50)," & vbCrLf
        sql = sql & "@Phone varchar(50)," & vbCrLf
        sql = sql & "@Mobile varchar(50)," & vbCrLf
        sql = sql & "@Email varchar(50)," & vbCrLf
        sql = sql & "@GstNo varchar(50)," & vbCrLf
        sql = sql & "@GstDt smalldatetime," & vbCrLf
        sql = sql & "@CstNo varchar(50)," & vbCrLf
        sql = sql & "@CstDt smalldatetime," & vbCrLf
        sql = sql & "@StNo varchar(50)," & vbCrLf
        sql = sql & "@StDt smalldatetime," & vbCrLf
        sql = sql & "@PanNo varchar(50)," & vbCrLf
        sql = sql & "@Other varchar(50)," & vbCrLf
        sql = sql & "@OpeBal float," & vbCrLf
        sql = sql & "@CrDr char(1)," & vbCrLf
        sql = sql & "@BilSta varchar(1)," & vbCrLf
        sql = sql & "@SaleStaId bigint," & vbCrLf
        sql = sql & "@Grprate varchar(50)," & vbCrLf
        sql = sql & "@DueDay int," & vbCrLf
        sql = sql & "@DuePer float," & vbCrLf
        sql = sql & "@Area varchar(50)," & vbCrLf
        sql = sql & "@Broker varchar(50)," & vbCrLf
        sql = sql & "@SalesMan varchar(50)," & vbCrLf
        sql = sql & "@Authnm varchar(50)," & vbCrLf
        sql = sql & "@Refnm varchar(50)," & vbCrLf
        sql = sql & "@Bankdet varchar(50)," & vbCrLf
        sql = sql & "@Other1 varchar(50)," & vbCrLf
        sql = sql & "@Other2 varchar(50)," & vbCrLf
        sql = sql & "@Other3 varchar(50)," & vbCrLf
        sql = sql & "@Other4 varchar(50)," & vbCrLf
        sql = sql & "@Other5 varchar(50)," & vbCrLf
        sql = sql & "@Creditlimit float," & vbCrLf
        sql = sql & "@ExpPercentage float," & vbCrLf
        sql = sql & "@Salelimit float," & vbCrLf
        sql = sql & "@Purlimit float," & vbCrLf
        sql = sql & "@tablename varchar(50)," & vbCrLf
        sql = sql & "@CdUser bigint," & vbCrLf
        sql = sql & "@UserDt smalldatetime," & vbCrLf
        ' The vbTab is only whitespace to SQL Server, so @Host is declared as int like the other
        ' parameters.
        sql = sql & "@Host " & vbTab & "int," & vbCrLf
        ' @check chooses the action, 'insert' or 'update'. There is no delete branch, and any
        ' other value makes the procedure do nothing.
        sql = sql & "@check varchar(10)," & vbCrLf
        sql = sql & "@Deactive varchar(1)," & vbCrLf
        sql = sql & "@BLPLTR varchar(2)," & vbCrLf
        sql = sql & "@Approve varchar(1)" & vbCrLf
        sql = sql & "as" & vbCrLf
        sql = sql & " begin" & vbCrLf
        sql = sql & "if(@check='insert')" & vbCrLf
        ' Columns and values pair by position. Most columns take the parameter of the same name,
        ' but Purchaselimit receives @Purlimit. ExpPercentage comes last in both lists, so its
        ' position still matches.
        sql = sql & "insert into MstLedger(CdLed,AccNo,LedNme,Aliase,AccTy,CdGrp,CdSub,Address1,Address2,City,District,State,Phone,Mobile,Email,GstNo,GstDt,CstNo,CstDt,StNo,StDt,PanNo,Other,OpeBal,CrDr,BilSta,SaleStaId,Grprate,DueDay,DuePer,Area,Broker,SalesMan,Authnm,Refnm,Bankdet,Other1,Other2,Other3,Other4,Other5,Creditlimit,Salelimit,Purchaselimit,tablename,CdUser,UserDt,Host,Deactive,BLPLTR,Approve,ExpPercentage)" & vbCrLf
        sql = sql & "values(@CdLed,@AccNo,@LedNme,@Aliase,@AccTy,@CdGrp,@CdSub,@Address1,@Address2,@City,@District,@State,@Phone,@Mobile,@Email,@GstNo,@GstDt,@CstNo,@CstDt,@StNo,@StDt,@PanNo,@Other,@OpeBal,@CrDr,@BilSta,@SaleStaId,@Grprate,@DueDay,@DuePer,@Area,@Broker,@SalesMan,@Authnm,@Refnm,@Bankdet,@Other1,@Other2,@Other3,@Other4,@Other5,@Creditlimit,@Salelimit,@Purlimit,@tablename,@CdUser,@UserDt,@Host,@Deactive,@BLPLTR,@Approve,@ExpPercentage)" & vbCrLf

        sql = sql & "if(@check='update')" & vbCrLf
        ' Every column except CdLed is overwritten, and CdLed only selects the row; Purchaselimit
        ' again takes @Purlimit.
        sql = sql & "update MstLedger set AccNo=@AccNo,LedNme=@LedNme,Aliase=@Aliase,AccTy=@AccTy,CdGrp=@CdGrp,CdSub=@CdSub,Address1=@Address1,Address2=@Address2,City=@City,District=@District,State=@State,Phone=@Phone,Mobile=@Mobile,Email=@Email,GstNo=@GstNo,GstDt=@GstDt,CstNo=@CstNo,CstDt=@CstDt,StNo=@StNo,StDt=@StDt,PanNo=@PanNo,Other=@Other,OpeBal=@OpeBal,CrDr=@CrDr,BilSta=@BilSta,SaleStaId=@SaleStaId,Grprate=@Grprate,DueDay=@DueDay,DuePer=@DuePer,Area=@Area,Broker=@Broker,SalesMan=@SalesMan,Authnm=@Authnm,Refnm=@Refnm,Bankdet=@Bankdet,Other1=@Other1,Other2=@Other2,Other3=@Other3,Other4=@Other4,Other5=@Other5,Creditlimit=@Creditlimit,Salelimit=@Salelimit,Purchaselimit=@Purlimit,tablename=@tablename,CdUser=@CdUser,UserDt=@UserDt,Host=@Host,Deactive=@Deactive,BLPLTR=@BLPLTR,Approve=@Approve, ExpPercentage=@ExpPercentage where CdLed=@CdLed" & vbCrLf
        sql = sql & "End"

        ' The command is created before the connection is reset; this order works because
        ' SqlCommand needs an open connection only when it executes.
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()

        ' For DDL such as ALTER PROCEDURE, ExecuteNonQuery returns -1 rather than a row count.
        Dim i As Integer = cmd.ExecuteNonQuery
        ' Closing here lets the next step call Open on the same connection without an exception.
        cn.Close()
        sql = ""
        sql = "ALTER PROCEDURE getmaster" & vbCrLf
        sql = sql & "as" & vbCrLf
        sql = sql & "begin" & vbCrLf
        ' getmaster's body is fixed by Soft_Type at the moment this runs: with "ACC" it hides the
        ' nine names in the list, otherwise it hides only 'PRODUCT GROUP'. Changing Soft_Type
        ' later has no effect until this method runs again.
        If Soft_Type = "ACC" Then
            ' Stored names must match these literals, including the inner spaces in values such as
            ' 'PACKING Type' and 'ISSUE HEAD'; the database collation decides whether case
            ' matters.
            sql = sql & "select Master from Master where Master Not In ('GRADE','MACHINE','PACKING Type','SEASON','PLANT','CANEL','ISSUE HEAD','GRN HEAD','INDENT HEAD')" & vbCrLf
        Else
            sql = sql & "select Master from Master where Master <> 'PRODUCT GROUP'" & vbCrLf
        End If

        sql = sql & "End" & vbCrLf
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        Dim j As Integer = cmd.ExecuteNonQuery
        cn.Close()

        sql = ""
        ' ins uses lower-case parameter names that differ from MstItm's columns, so the mapping
        ' between them exists only in the insert and update lists below.
        sql = "ALTER PROCEDURE ins" & vbCrLf
        sql = sql & "@code bigint," & vbCrLf
        sql = sql & "@no varchar(12)," & vbCrLf
        sql = sql & "@otherno varchar(10)," & vbCrLf
        sql = sql & "@namee varchar(50)," & vbCrLf
        sql = sql & "@aliase varchar(50)," & vbCrLf
        sql = sql & "@alternativeitem bigint," & vbCrLf
        sql = sql & "@unit varchar(10)," & vbCrLf
        ' float(8) and float(9) both fall in SQL Server's 1 to 24 range and are stored as real,
        ' with about seven significant digits; e.g. 12345.678 is kept as 12345.68.
        sql = sql & "@pcs float(8)," & vbCrLf
        sql = sql & "@weight float(9)," & vbCrLf
        sql = sql & "@size varchar(20)," & vbCrLf
        sql = sql & "@itcategory varchar(20)," & vbCrLf
        sql = sql & "@barcode varchar(30)," & vbCrLf
        sql = sql & "@itemgrp bigint," & vbCrLf
        sql = sql & "@brandnm bigint," & vbCrLf
        sql = sql & "@poqtyplusminus Varchar(10)," & vbCrLf
        sql = sql & "@poqty float(8)," & vbCrLf
        sql = sql & "@inwardqtyplusminus varchar(10)," & vbCrLf
        sql = sql & "@inwardqty float(8)," & vbCrLf
        sql = sql & "@taxgrp bigint," & vbCrLf
        sql = sql & "@prodgrp bigint," & vbCrLf
        sql = sql & "@loc bigint," & vbCrLf
        sql = sql & "@dept bigint," & vbCrLf
        sql = sql & "@minqty float(8)," & vbCrLf
        sql = sql & "@maxqty float(8)," & vbCrLf
        ' The bit parameters take 0 or 1, which .NET Boolean values map to directly.
        sql = sql & "@MaxQtyZero bit," & vbCrLf
        sql = sql & "@MinRate float(8)," & vbCrLf
        sql = sql & "@MaxRate float(8)," & vbCrLf
        sql = sql & "@drawingno varchar(15)," & vbCrLf
        sql = sql & "@discper float(8)," & vbCrLf
        sql = sql & "@discamt float(8)," & vbCrLf
        sql = sql & "@maintstock bit," & vbCrLf
        sql = sql & "@actinact bit," & vbCrLf
        sql = sql & "@stopstock bit," & vbCrLf
        sql = sql & "@alldept bit," & vbCrLf
        sql = sql & "@inspec bit," & vbCrLf
        sql = sql & "@dailyrpt bit," & vbCrLf
        sql = sql & "@weeklyrpt bit," & vbCrLf
        sql = sql & "@monthlyrpt bit," & vbCrLf
        sql = sql & "@imgfilenm varchar(300)," & vbCrLf
        sql = sql & "@desc varchar(100)," & vbCrLf
        sql = sql & "@podesc varchar(100)," & vbCrLf
        sql = sql & "@purunit bigint," & vbCrLf
        sql = sql & "@length float(8)," & vbCrLf
        sql = sql & "@width float(8)," & vbCrLf
        sql = sql & "@height float(8)," & vbCrLf
        sql = sql & "@cduser bigint," & vbCrLf
        sql = sql & "@userdt datetime," & vbCrLf
        sql = sql & "@host bigint," & vbCrLf
        sql = sql & "@tabnm varchar(3)," & vbCrLf
        sql = sql & "@insupd varchar(10)" & vbCrLf
        sql = sql & "AS" & vbCrLf
        sql = sql & "begin" & vbCrLf
        sql = sql & "if(@insupd='insert')" & vbCrLf
        ' Pairing is by position. Note that @brandnm lands in ItSGrCd, @MinRate in ReorderLvl,
        ' @MaxRate in Rate and @tabnm in Data, so callers must fill these parameters with the
        ' values those columns hold.
        sql = sql & "insert into  MstItm(CdItem,ItemNo,OItemNo,ItemNme,ItemAliase,AlternativeItem,unit,Pcs,ItWeight,ItSize,ItCate,ItBarCd,ItGrCd,ItSGrCd,POQtyPlusMinus,POQty,InwardQtyPlusMinus,InwardQty,ItTxCd,ItPGrCd,LocNm,DeptCd,MinQty,MaxQty,MaxQtyZero,ReorderLvl,Rate,DrawingNo,ItDiscPer,ItDiscAmt,ChkMaintStock,ChkActInact,ChkStopSale,ChkAllDept,ChkInspec,ChkDailyRpt,ChkWeeklyRpt,ChkMonthlyRpt,ImgFileNm,ItemDesc,PODesc,CdUser,UserDt,Host,Data,PurchaseUnit,Length,Width,Height)" & vbCrLf
        sql = sql & "values(@code,@no,@otherno,@namee,@aliase,@alternativeitem,@unit,@pcs,@weight,@size,@itcategory,@barcode,@itemgrp,@brandnm,@poqtyplusminus,@poqty,@inwardqtyplusminus,@inwardqty,@taxgrp,@prodgrp,@loc,@dept,@minqty,@maxqty,@MaxQtyZero,@MinRate,@MaxRate,@drawingno,@discper,@discamt,@maintstock,@actinact,@stopstock,@alldept,@inspec,@dailyrpt,@weeklyrpt,@monthlyrpt,@imgfilenm,@desc,@podesc,@cduser,@userdt,@host,@tabnm,@purunit,@length,@width,@height)" & vbCrLf

        sql = sql & "if(@insupd='update')" & vbCrLf
        ' The update uses the same mapping as the insert, except CdItem, which only picks the row,
        ' and Data, which it leaves unchanged.
        sql = sql & "update MstItm set ItemNo=@no,OItemNo=@otherno,ItemNme=@namee,ItemAliase=@aliase,AlternativeItem=@alternativeitem,unit=@unit,Pcs=@pcs,ItWeight=@weight,ItSize=@size,ItCate=@itcategory,ItBarCd=@barcode,ItGrCd=@itemgrp,ItSGrCd=@brandnm,POQtyPlusMinus=@poqtyplusminus,POQty=@poqty,InwardQtyPlusMinus=@inwardqtyplusminus,InwardQty=@inwardqty,ItTxCd=@taxgrp,ItPGrCd=@prodgrp,LocNm=@loc,DeptCd=@dept,MinQty=@minqty,MaxQty=@maxqty,MaxQtyZero=@maxqtyZero,ReorderLvl=@MinRate,Rate=@MaxRate,DrawingNo=@drawingno,ItDiscPer=@discper,ItDiscAmt=@discamt,ChkMaintStock=@maintstock,ChkActInact=@actinact,ChkStopSale=@stopstock,ChkAllDept=@alldept,ChkInspec=@inspec,ChkDailyRpt=@dailyrpt,ChkWeeklyRpt=@weeklyrpt,ChkMonthlyRpt=@monthlyrpt,ImgFileNm=@imgfilenm,ItemDesc=@desc,PODesc=@podesc,CdUser=@cduser,UserDt=@userdt,Host=@host,PurchaseUnit=@purunit,Length=@length,Width=@width,Height=@height where CdItem=@code" & vbCrLf
        sql = sql & "End"

        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        Dim u As Integer = cmd.ExecuteNonQuery
        cn.Close()
    End Sub

    ''' <summary>
    ''' Creates eight tables when they are absent: TrnMIN, TrnMINL, TrnGRN, TrnGRNL, TrnEQP,
    ''' TrnEQPL, TrnEQPMfg and R_Set1. Each check looks only for a user table of that name. An
    ''' existing table is left untouched even if its columns differ from the definition here;
    ''' addcolumn extends such tables. Once all eight exist, repeated calls change nothing.
    ''' </summary>
    Private Sub addtable()

        ' The existence test and CREATE TABLE travel in one batch, so the check and the creation
        ' take a single round trip; sysobjects is SQL Server's compatibility catalog view.
        sql = " IF not EXISTS (SELECT name FROM sysobjects  WHERE name = 'TrnMIN' AND type = 'U') " & _
         " CREATE TABLE TrnMIN ( " & _
         "[AutoNo] [int] IDENTITY (1, 1) NOT NULL ," & _
         "[EntNo] [bigint] ," & _
         "[Series] [varchar] (5)," & _
         "[CdMINNo] [bigint] ," & _
         "[MINType] [varchar] (1) ," & _
         "[MINDt] [smalldatetime] ," & _
         "[CdSupplier] [bigint]," & _
         "[Address] [varchar] (100) null," & _
         "[TransNm] [varchar] (50) null," & _
         "[VehicleNo] [varchar] (20) null ," & _
         "[LRNo] [varchar] (20) null, " & _
         "[BillNo] [varchar] (20) , " & _
         "[BillDt] [smalldatetime]," & _
         "[ChlnNo] [varchar] (20) null, " & _
         "[ChlnDt] [smalldatetime] null , " & _
         "[GetEntNo] [varchar] (20) null, " & _
         "[GetEntDt] [smalldatetime] null, " & _
         "[Tp1] [float] null ," & _
         "[Ta1] [float] null," & _
         "[Tp2] [float] null ," & _
         "[Ta2] [float] null," & _
         "[Tp3] [float] null ," & _
         "[Ta3] [float] null," & _
         "[Tp4] [float] null ," & _
         "[Ta4] [float] null," & _
         "[Tp5] [float] null ," & _
         "[Ta5] [float] null," & _
         "[Tp6] [float] null ," & _
         "[Ta6] [float] null," & _
         "[Tp7] [float] null ," & _
         "[Ta7] [float] null," & _
         "[Tp8] [float] null ," & _
         "[Ta8] [float] null," & _
         "[Tp9] [float] null ," & _
         "[Ta9] [float] null," & _
         "[Tp10] [float] null ," & _
         "[Ta10] [float] null," & _
         "[Tp11] [float] null ," & _
         "[Ta11] [float] null," & _
         "[Tp12] [float] null ," & _
         "[Ta12] [float] null," & _
         "[Tp13] [float] null ," & _
         "[Ta13] [float] null," & _
         "[Tp14] [float] null ," & _
         "[Ta14] [float] null," & _
         "[Tp15] [float] null ," & _
         "[Ta15] [float] null," & _
         "[Remks] [varchar] (100) null, " & _
         "[CdReceivedBy] [bigint], " & _
         "[Amt] [float]," & _
         "[TotAmt] [float]," & _
         "[SysStatus] [Nvarchar] (1) null , " & _
         "[CdUser] [int]," & _
         "[UserDt] [datetime] null, " & _
         "[Host] [int] null," & _
         "[IsEditDel] [varchar] (1), " & _
         "[CdOldEnt] [bigint] null," & _
         "[Data] [varchar] (3)" & _
         " )"

        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        ' ExecuteReader is used although the batch returns no rows. Closing cn on the next line
        ' also ends the reader, which matters because a SqlConnection normally allows only one
        ' open reader at a time.
        dr = cmd.ExecuteReader()
        cn.Close()

        ' TrnMINL shares only the EntNo column with TrnMIN; the definition declares no key or
        ' foreign key between them.
        sql = " IF not EXISTS (SELECT name FROM sysobjects  WHERE name = 'TrnMINL' AND type = 'U') " & _
         " CREATE TABLE TrnMINL ( " & _
         "[AutoNo] [int] IDENTITY (1, 1) NOT NULL ," & _
         "[EntNo] [bigint] ," & _
         "[CdItem] [bigint]," & _
         "[CdLocation] [bigint] ," & _
         "[CdPONo] [bigint] ," & _
         "[POQty] [float] ," & _
         "[ChlnQty] [float]," & _
         "[RecdQty] [float]," & _
         "[Rate] [float]," & _
         "[DisPer] [float] ," & _
         "[DisAmt] [float], " & _
         "[VatPer] [float], " & _
         "[VatAmt] [float]," & _
         "[AVatPer] [float], " & _
         "[AVatAmt] [float] , " & _
         "[Amount] [float], " & _
         "[CdDept] [bigint]," & _
         "[Status] [tinyint]" & _
         " )"
        cmd = New System.Data.SqlClient.SqlCommand(sql, cn)
        ' No Close precedes this Open; it relies on the Close just above. Moving this block or
        ' dropping that Close would make Open throw while cn is still open.
        cn.Open()
        dr = cmd.ExecuteReader()
        cn.Close()

        ' TrnGRN follows TrnMIN's layout with CdPreparedBy instead of CdReceivedBy and adds
        ' RndOff, AssVal and PassingAmt. It has no MINType, Address, TransNm, VehicleNo, LRNo,
        ' challan or GetEnt columns.
        sql = " IF not EXISTS (SELECT name FROM sysobjects  WHERE name = 'TrnGRN' AND type = 'U') " & _
         " CREATE TABLE TrnGRN ( " & _
         "[AutoNo] [int] IDENTITY (1, 1) NOT NULL ," & _
         "[EntNo] [bigint] ," & _
         "[Series] [varchar] (5)," & _
         "[CdGRNNo] [bigint] ," & _
         "[GRNDt] [smalldatetime] ," & _
         "[CdSupplier] [bigint], " & _
         "[BillNo] [varchar] (20) , " & _
         "[BillDt] [smalldatetime], " & _
         "[Tp1] [float] null ," & _
         "[Ta1] [float] null," & _
         "[Tp2] [float] null ," & _
         "[Ta2] [float] null," & _
         "[Tp3] [float] null ," & _
         "[Ta3] [float] null," & _
         "[Tp4] [float] null ," & _
         "[Ta4] [float] null," & _
         "[Tp5] [float] null ," & _
         "[Ta5] [float] null," & _
         "[Tp6] [float] null ," & _
         "[Ta6] [float] null," & _
         "[Tp7] [float] null ," & _
         "[Ta7] [float] null," & _
         "[Tp8] [float] null ," & _
         "[Ta8] [float] null," & _
         "[Tp9] [float] null ," & _
         "[Ta9] [float] null," & _
         "[Tp10] [float] null ," & _
         "[Ta10] [float] null," & _
         "[Tp11] [float] null ," & _
         "[Ta11] [float] null," & _
         "[Tp12] [float] null ," & _
         "[Ta12] [float] null," & _
         "[Tp13] [float] null ," & _
         "[Ta13] [float] null," & _
         "[Tp14] [float] null ," & _
         "[Ta14] [float] null," & _
         "[Tp15] [float] null ," & _
         "[Ta15] [float] null," & _
         "[Remks] [varchar] (100) null, " & _
         "[CdPreparedBy] [bigint], " & _
         "[Amt] [float]," & _
         "[RndOff] [float]," & _
         "[TotAmt] [float]," & _
         "[AssVal] [float]," & _
         "[PassingAmt] [float]," & _
         "[SysStatus] [Nvarchar] (1) null , " & _
         "[CdUser] [int]," & _
         "[UserDt] [datetime] null, " & _
         "[Host] [int] null," & _
         "[IsEditDel] [varchar] (1), " & _
         "[CdOldEnt] [bigint] null," & _
         "[Data] [varchar] (3)" & _
         " )"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()

        ' TrnGRNL is created with only AutoNo, EntNo and ICNO. Since this statement skips a table
        ' that already exists, further columns on an existing TrnGRNL must come through addcolumn.
        sql = " IF not EXISTS (SELECT name FROM sysobjects  WHERE name = 'TrnGRNL' AND type = 'U') " & _
         " CREATE TABLE TrnGRNL ( " & _
         "[AutoNo] [int] IDENTITY (1, 1) NOT NULL ," & _
         "[EntNo] [bigint] ," & _
         "[ICNO] [varchar] (10)" & _
         ")"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()

        ' TrnEQP carries Branchno varchar(4) where the MIN and GRN headers carry Data varchar(3).
        sql = " IF not EXISTS (SELECT name FROM sysobjects  WHERE name = 'TrnEQP' AND type = 'U') " & _
         " CREATE TABLE TrnEQP ( " & _
         "[AutoNo] [int] IDENTITY (1, 1) NOT NULL ," & _
         "[EntNo] [bigint] ," & _
         "[Series] [Varchar] (5)," & _
         "[DocNo] [bigint]," & _
         "[EQPNo] [varchar] (12)," & _
         "[EQPNm] [varchar] (50) ," & _
         "[Qty] [float] ," & _
         "[StartDt] [smalldatetime] ," & _
         "[EndDt] [smalldatetime], " & _
         "[ExpCompDt] [smalldatetime] ," & _
         "[SysStatus] [Nvarchar] (1) null , " & _
         "[CdUser] [int]," & _
         "[UserDt] [datetime] null, " & _
         "[Host] [int] null," & _
         "[IsEditDel] [varchar] (1), " & _
         "[CdOldEnt] [bigint] null," & _
         "[Branchno] [varchar] (4)" & _
         " )"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()

        ' TrnEQPL rows carry EntNo, as TrnEQP does, but no key or constraint links the two.
        sql = " IF not EXISTS (SELECT name FROM sysobjects  WHERE name = 'TrnEQPL' AND type = 'U') " & _
       " CREATE TABLE TrnEQPL ( " & _
       "[AutoNo] [int] IDENTITY (1, 1) NOT NULL  ," & _
       "[EntNo] [bigint] ," & _
       "[PartNo] [varchar] (50)," & _
       "[Type] [varchar] (20) ," & _
       "[Unit] [varchar] (10)," & _
       "[UQty] [float] ," & _
       "[PurUnit] [varchar] (10)," & _
       "[PurQty] [float]," & _
       "[Weight] [float] ," & _
       "[Rate] [float], " & _
       "[Amount] [float] ," & _
       "[Painting] [varchar] (5) , " & _
       "[Packing] [varchar] (5)," & _
       "[Final] [varchar] (5), " & _
       "[Data] [varchar] (5)," & _
       "[ItemCode] [bigint] )"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()

        ' Unlike the others, TrnEQPMfg is created under dbo explicitly, has no identity column and
        ' allows NULL everywhere. The name check ignores the schema, so a TrnEQPMfg in another
        ' schema also counts as present.
        sql = " IF not EXISTS (SELECT name FROM sysobjects  WHERE name = 'TrnEQPMfg' AND type = 'U') " & _
         " CREATE TABLE [dbo].[TrnEQPMfg] (" & _
         "[EntNo] [bigint] NULL ," & _
         "[CdItem] [bigint] NULL ," & _
         "[GroupId] [bigint] NULL ," & _
         "[Unit] [varchar] (10)  NULL ," & _
         "[Data] [varchar] (5)  NULL ," & _
         "[Qty] [float] NULL )"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        cn.Close()


        sql = "IF NOT EXISTS(SELECT name FROM sysobjects WHERE name = 'R_Set1' AND type = 'U') " & _
        "CREATE TABLE R_Set1( " & _
        "[AutoNo] [int] IDENTITY (1, 1) NOT NULL  ," & _
        "[FNm] [varchar] (50)  NULL ," & _
        "[FHeder] [varchar] (50)  NULL ," & _
        "[Sz] [tinyint] NULL ," & _
        "[DisplayOrd] [tinyint] NULL ," & _
        "[DTyp] [varchar](50)  NULL," & _
        "[Ali] [varchar](50)  NULL," & _
        "[Spc] [tinyint] NULL," & _
        "[Frmt] [varchar] (50)  NULL ," & _
        "[Gtot1] [varchar](50)  NULL ," & _
        "[Gtot2] [varchar](50)  NULL ," & _
        "[BoldGroup1] [varchar] (50)  NULL ," & _
        "[BoldGroup2] [varchar](50)  NULL ," & _
        "[Lt] [varchar](50)  NULL ," & _
        "[AllPageTot] [Varchar] (50)  NULL ," & _
        "[FontNm] [Varchar](50)  NULL, " & _
        "[ReportName] [Varchar] (30)  NULL )"
        cmd = New System.Data.SqlClient.SqlCommand(sql, cn)
        ' As with TrnMINL, this Open relies on the preceding block having closed cn.
        cn.Open()
        dr = cmd.ExecuteReader
        cn.Close()

    End Sub

    ''' <summary>
    ''' Adds column feildnm of type feildtyp to table tabnm unless that user table already has a
    ''' column of that name, so it can run on every start. Table and column names are bound as
    ''' parameters for the existence check but concatenated into the ALTER TABLE text, since SQL
    ''' identifiers cannot be parameters. feildtyp is the whole type clause: addcolumn("TrnMIN",
    ''' "Remk2", "varchar(50) null") sends "Alter Table TrnMIN add Remk2   varchar(50) null" only
    ''' when TrnMIN lacks Remk2.
    ''' </summary>
    Public Sub addcolumn(ByVal tabnm As String, ByVal feildnm As String, ByVal feildtyp As String)
        ' Joining sysobjects to syscolumns on id restricts the match to columns of user tables. If
        ' the table itself does not exist, NOT EXISTS is true and the ALTER TABLE fails with a
        ' SqlException.
        sql = "If Not EXISTS(SELECT syscolumns.name " & _
               " FROM sysobjects INNER JOIN " & _
               " syscolumns ON sysobjects.id = syscolumns.id " & _
               " WHERE (sysobjects.xtype = 'U') AND (sysobjects.name = @tabnm) AND " & _
               "(syscolumns.name = @feildnm)) " & _
               "Alter Table " & tabnm & " add " & feildnm & "   " & feildtyp & ""

        cmd = New System.Data.SqlClient.SqlCommand(sql, cn)
        ' A Nothing table or column name throws NullReferenceException here at ToString, before
        ' anything reaches the server.
        cmd.Parameters.AddWithValue("@tabnm", tabnm.ToString)
        cmd.Parameters.AddWithValue("@feildnm", feildnm.ToString)
        cn.Close()
        cn.Open()
        ' The reader is ended by closing cn right after, as in addtable.
        dr = cmd.ExecuteReader
        cn.Close()

    End Sub

    ''' <summary>
    ''' Moves the window to the top-left corner of the screen and removes its minimize and maximize
    ''' buttons; its size is not changed.
    ''' </summary>
    Public Sub mdiscreensetting()
        Me.Left = 0
        Me.Top = 0
        MinimizeBox = False
        MaximizeBox = False
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        ' Closes this form, then the login form's default instance. The End statement that follows
        ' stops the process at once, without waiting for any other open forms to close.
        Me.Close()
        My.Forms.Frm_Login.Close()
        End
    End Sub


    ''' <summary>
    ''' Closes only this form. Unlike the other exit handler it neither closes the login form nor
    ''' calls End, so whether the process ends is left to the application's shutdown settings.
    ''' </summary>
    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        Me.Close()
    End Sub

End Class
End Namespace
