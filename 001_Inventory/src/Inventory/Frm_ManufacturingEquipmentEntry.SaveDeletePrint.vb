' Validates, deletes and prints manufacturing equipment entries on this form. SaveData checks the
' required fields and dates and runs the end-date checks. It then hands off to InsertProc or
' Updateproc, depending on the mode label. DeleteData refuses to delete once a confirmed issue
' exists for the entry's series-number, and otherwise removes the header and its lines in one
' transaction. PrintData exports the entry's packing lines, under a freshly written column layout,
' in the format chosen in ComboBox1. fillitemlist1 fills a TempDB working table with required,
' issued and inward quantities. All of them share the form-level cn, cn1, ConCommit, sql, cmd and
' dr, so each call reassigns them before use.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration Area"
#End Region
    ''' <summary>
    ''' The checks run in a fixed order and stop at the first failure, placing focus on the
    ''' offending control. Nothing is written to the database until a later check passes and the
    ''' user confirms.
    ''' </summary>
    Private Sub SaveData()
        Dim eDate As String
        Dim maccode As Integer
        Dim sdate As String
        Dim Machineid As String
        Dim I As Integer
        If GridtxtEQPNo.TextBox1.Text = "" Then
            MsgBox("Please Enter The Equipment No !!", , MsgTitle)
            GridtxtEQPNo.TextBox1.Focus()
            Exit Sub
        End If
        If Gridtxtequipmentname.TextBox1.Text = "" Then
            MsgBox("Please Enter The Equipment Name !!", , MsgTitle)
            Gridtxtequipmentname.TextBox1.Focus()
            Exit Sub
        End If
        If txtqty.Text = "" Then
            MsgBox("Please Enter The Qty !!", , MsgTitle)
            txtqty.Focus()
            Exit Sub
        End If
        ' An empty masked date box trims to "/  /", so both forms count as a missing start date.
        If mtbmestartdate.Text = "" Or mtbmestartdate.Text.Trim = "/  /" Then
            MsgBox("Please Enter The Start Date !!", , MsgTitle)
            mtbmestartdate.Focus()
            Exit Sub
        End If
        ' This series-number text is the key that issues and packing inwards use to refer to this
        ' job. For example, series A with document 12 gives "A-12".
        Machineid = gridtxtseries.TextBox1.Text & "-" & txtdocno.Text
        ' The month is spelled out as a short name so that Convert.ToDateTime below reads day and
        ' month the same way on any culture.
        If Not mtbmestartdate.Text.Trim = "/  /" Then
            sdate = VB6.Format(mtbmestartdate.Text, "dd/mmm/yyyy")
        Else
            sdate = ""
        End If
        If Not mtbmeenddate.Text.Trim = "/  /" Then
            eDate = VB6.Format(mtbmeenddate.Text, "dd/mmm/yyyy")
        Else
            eDate = ""
        End If
        ' The code is looked up from the equipment name, not from the equipment number box.
        maccode = GetMachineCode(Gridtxtequipmentname.TextBox1.Text)
        ' The shortfall flags hold only what the checks below find for this end date.
        f = 0
        fg = 0
        ' The end-date checks run only when an end date is given. Closing an entry is what needs
        ' every quantity accounted for.
        If eDate <> "" Then
            ' An end date equal to the start date is accepted; only an earlier one is refused.
            If (Convert.ToDateTime(eDate) < Convert.ToDateTime(sdate)) Then
                MsgBox("Please Enter End Date is Greter Then Start Date", , MsgTitle)
                mtbmeenddate.Focus()
                Exit Sub
            Else
                checkDirectItemIssue(maccode, Machineid)
                checkpackinglistinward(Machineid)
            End If

        End If
        ' Either flag left at 1 by the checks above stops the save, with focus on the end date so
        ' it can be cleared or changed.
        If f = 1 Then
            mtbmeenddate.Focus()
            Exit Sub
        End If
        If fg = 1 Then
            mtbmeenddate.Focus()
            Exit Sub
        Else
            If Not mtbmeenddate.Text.Trim = "/  /" Then
                ' Row 0 is the header. Any data row whose column 12 reads above zero blocks
                ' closing the entry. For example, a value of "2.5" gives Val 2.5, which exceeds 0,
                ' so the save stops.
                For I = 1 To MSF.Rows - 1

                    If Val(MSF.TextMatrix(I, 12)) > 0 Then
                        MsgBox("Total Quantity not recieved")
                        Exit Sub
                    End If
                Next I
            End If
        End If
        ' The mode label alone chooses between inserting a new entry and updating the one in
        ' txtmeecode. Answering No leaves the form unchanged.
        If lblmode.Text = "INSERT MODE" Then
            If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                InsertProc()
            Else

            End If
        Else

            If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Updateproc()
            Else

            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletion is only possible in EDIT MODE. In any other mode the method does nothing.
    ''' </summary>
    Private Sub DeleteData()
        Dim cmt, i As Integer
        If lblmode.Text = "EDIT MODE" Then
            ' Only confirmed issues (IsEditDel 'C') in the current branch block the delete.
            sql = "Select MachineId From TrnIssue where MachineId=@MachineId and IsEditDel='C'" & " and branchNo=@BranchNo"
            cmd = New SqlCommand(sql, cn)
            ' An issue names its job as series-number, as the save's end-date checks do.
            cmd.Parameters.AddWithValue("@MachineId", gridtxtseries.TextBox1.Text & "-" & txtdocno.Text)
            cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' Once an issue exists the entry is kept, because its materials are already referenced
            ' elsewhere.
            If dr.Read = True Then
                MsgBox("You Can't Delete because Issue Done Of Given MEE Code", , MsgTitle)
                cn.Close()
                Exit Sub
            End If
            cn.Close()
            If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    If ConCommit.State = ConnectionState.Closed Then
                        ConCommit.Open()
                    End If
                    ' Header and lines are deleted under one transaction, so a failure on either
                    ' leaves both in place.
                    Trans = ConCommit.BeginTransaction
                    CmdCommit.Transaction = Trans
                    sql = "Delete From TrnEQP where EntNo=@EntNo"
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
                    cmt = CmdCommit.ExecuteNonQuery()
                    ' The @EntNo parameter added for the header delete is still attached, because
                    ' Parameters is not cleared between the two statements.
                    sql = "Delete From TrnEQPL Where EntNo=@EntNo"
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery()
                    Trans.Commit()
                Catch ex As Exception
                    Try
                        If Not Trans Is Nothing AndAlso Not Trans.Connection Is Nothing Then
                            Trans.Rollback()
                        End If
                    Catch exRollback As SqlException
                        If Not Trans.Connection Is Nothing Then
                            MsgBox("An exception of type " & exRollback.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                        End If
                    End Try
                    MsgBox("Data Not Inserted " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
                    Exit Sub
                Finally
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Dispose()
                    ConCommit.Close()
                    If Not Trans Is Nothing Then Trans.Dispose()
                End Try

                ' Only the header row count decides the message. An entry with no header rows
                ' reports not deleted, even if lines were removed.
                If cmt > 0 Then
                    MsgBox("Record Is Deleted !!", , MsgTitle)
                    NewData()
                Else
                    MsgBox("Record Is Not Deleted !!", , MsgTitle)
                End If
            Else
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Output goes through files under C:\temp1, which the export helpers and dpnt.exe read from.
    ''' </summary>
    Private Sub PrintData()
        Try

            Dim rs1 As New ADODB.Recordset
            Dim rs As New ADODB.Recordset

            sql = "update TrnMinl set Approvedqty='0' where Approvedqty is NULL"
            cmd1 = New SqlCommand(sql, cn)
            cn.Close()

            ' Only the first company row is used, and only its name becomes title t1.
            sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
            rs1.Open(sql, cn1, 1, 1)
            t2 = "Equipment Detail for Machine No. : " & gridtxtseries.TextBox1.Text & "-" & txtdocno.Text & ""
            t4 = "EQP Name :- " & Gridtxtequipmentname.TextBox1.Text
            If rs1.EOF = True Then
                MsgBox(" Record Not Found ", vbCritical)
                rs1.Close()
                Exit Sub
            Else
                t1 = rs1.Fields("CmpNme").Value
                rs1.Close()
            End If

            fillitemlt1()
            ' The INNER JOIN to MstItm drops packing lines whose PartNo has no matching item, so
            ' such lines never print.
            sql = "SELECT TrnEQP.EntNo, TrnEQP.Series, TrnEQP.DocNo, TrnEQP.Status, TrnEQP.StartDt, TrnEQP.EndDt, TrnEQP.EQPNm, TrnEQP.Qty, " & _
          " TrnEQP.EQPNo, TrnEQPL.AutoNo, TrnEQPL.YESORNO, TrnEQPL.Data, TrnEQPL.PartNo, TrnEQPL.ItemCode, TrnEQPL.UQty FROM TrnEQP INNER JOIN " & _
          " TrnEQPL ON TrnEQP.EntNo = TrnEQPL.EntNo inner join  MstItm on TrnEQPL.PartNo=MstItm.ItemNo  " & _
         " Where TrnEQP.EntNo = ?  and TrnEQPL.Data='PAK'"

            Dim cmdEqp As New ADODB.Command
            cmdEqp.ActiveConnection = cn1
            cmdEqp.CommandText = sql
            cmdEqp.CommandType = ADODB.CommandTypeEnum.adCmdText
            ' The declared parameter size is kept at least 1 so that an empty entry box still
            ' produces a valid ADODB parameter.
            cmdEqp.Parameters.Append(cmdEqp.CreateParameter("EntNo", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, txtmeecode.Text.Length), txtmeecode.Text))
            rs1.Open(cmdEqp, , 1, 1)
            If rs1.EOF = True Then
                MsgBox(" Record Not Found ", vbCritical)
                rs1.Close()
                Exit Sub
            End If
            ' The MERpt layout rows are removed on every print.
            cn1.Execute("Delete From R_Set1 where ReportName='MERpt'")

            sql = "select * from R_Set1 where ReportName='MERpt'"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            dr = cmd.ExecuteReader
            ' After that delete this read normally finds nothing, so the six column definitions
            ' below are written again. The three quantity columns differ from the text columns in
            ' their 'N', 'R' and '0.000' arguments.
            If dr.Read = True Then
            Else
                Inst_RSet1("GroupId", "Item Code", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MERpt", "N", "")
                Inst_RSet1("GroupNmE", "Item Name", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MERpt", "N", "")
                Inst_RSet1("Unit", "Unit", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MERpt", "N", "")
                Inst_RSet1("Req_Qty", "Req.Qty", 10, 1, "N", "R", 1, "0.000", "", "", "", "", "N", "", "", "MERpt", "N", "")
                Inst_RSet1("Iss_Qty", "Iss.Qty", 10, 1, "N", "R", 1, "0.000", "", "", "", "", "N", "", "", "MERpt", "N", "")
                Inst_RSet1("Diff_Qty", "Pend.Qty", 10, 1, "N", "R", 1, "0.000", "", "", "", "", "N", "", "", "MERpt", "N", "")
            End If
            ' AutoNo order fixes the left-to-right order of the columns as they were inserted.
            sql = "select * from R_Set1 where ReportName='MERpt' order By AutoNo"
            rs.Open(sql, cn1, 1, 1)
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", vbCritical)
                rs.Close()
                rs1.Close()
                Exit Sub
            End If

            ks002Lib.Set_Repot_Format(rs)

            iERepoFileName = "C:\temp1\2.html"
            ServerDate()
            ' Any ComboBox1 value other than WIN, DOS or EXCEL exports nothing but still closes
            ' both recordsets.
            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.HTML_Export(rs1, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, NoOfBlankLine:=0, NoOfNewLine:=0, ReportFooter1:="", ReportFooter2:="", FontName1:=Nothing, FontName2:=Nothing, FontName3:=Nothing, FontSize:=8, PL:="L")
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Text_Rpt(rs1, "C:\temp1\2.txt", t1, t2, t3, t4, t5, MaxLine, 1, 0, 0)
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Excel_Export(rs1, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
            End If

            rs1.Close()
            rs.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the shared TempDB.dbo.Rpt_InProcess_EQP table from scratch. Each pass adds one kind
    ''' of row (RMI, ISS, INW, PAK), then nulls are zeroed so the derived columns can be computed.
    ''' </summary>
    Private Sub fillitemlist1()

        Dim MRow As Integer = 0
        Dim str, abc() As String
        Dim Astr As String

        Dim I, F As Integer
        ' abc is 1-based: index 0 is never filled.
        ReDim abc(50)
        Dim a() As String
        Dim qtyc() As Double

        Astr = ""
        sql = "Delete from TempDB.dbo.Rpt_InProcess_EQP"
        cn1.Execute(sql)
        ReDim qtyc(50)
        I = 1

        sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo" & _
         " FROM TrnEQP INNER JOIN" & _
         " MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.EntNo = @EntNo"

        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
        dr = cmd.ExecuteReader

        Do While dr.Read = True
            ' Each key is built as Series-DocNo, the same shape as TrnIssue.MachineId and
            ' TrnFGIInward.EQPNo in the joins below.
            abc(I) = dr.GetString(2) & "-" & dr.GetInt64(3).ToString
            I = I + 1
        Loop
        cn.Close()


        ReDim Preserve qtyc(I)
        ReDim Preserve abc(I)
        For F = 1 To I
            If abc(F) = Nothing Then
                abc(F) = ""
            End If
        Next F

        ' For example, a key of "A-12" splits into a(0) "A" and a(1) "12", giving " AND
        ' TrnEQP.Series = 'A' AND TrnEQP.DocNo = '12'".
        For F = 1 To I - 1
            If Not txtmeecode.Text = "" Then
                a = abc(F).Split("-")
                Astr = " AND TrnEQP.Series = '" & a(0).ToString & "' AND TrnEQP.DocNo = '" & a(1).ToString & "'"
            Else
                Astr = ""
            End If
        Next F

        ' Required raw material is the bill-of-material quantity in MstFGIL times the line's UQty.
        ' For example, 3 per unit on a line of 4 gives 12. Only packing lines marked NO on entries
        ' without an end date are included.
        sql = "Insert Into TempDB.dbo.Rpt_InProcess_EQP(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,ReqQty,Data,Remarks,Type)" & _
                    "SELECT TrnEQPL.EntNo, MstItm_1.ItemNmE AS EQPNM, TrnEQPL.PartNo, MstItm_2.ItemNmE, TrnEQPL.UQty AS Qty, MstItm_3.ItemNo AS RMINo, MstItm_3.ItemNmE AS RMIName, MstGen.Name AS UNIT," & _
        " MstFGIL.Qty * TrnEQPL.UQty AS RMIQTY, 'RMI' AS Data, TrnEQP.Remarks,'RMI' as Type" & _
        " FROM MstItm MstItm_3 INNER JOIN" & _
        " MstFGIL ON MstItm_3.CdItem = MstFGIL.CdItem INNER JOIN MstItm MstItm_4 INNER JOIN" & _
        " TrnEQPL ON MstItm_4.CdItem = TrnEQPL.ItemCode INNER JOIN" & _
        " TrnEQP ON TrnEQPL.EntNo = TrnEQP.EntNo INNER JOIN" & _
        " MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN" & _
        " MstItm MstItm_2 ON TrnEQPL.PartNo = MstItm_2.ItemNo ON MstFGIL.FGICode = TrnEQPL.ItemCode INNER JOIN" & _
        " MstGen ON MstItm_3.PurchaseUnit = MstGen.MstID" & _
        " WHERE TrnEQPL.Data = 'PAK'  AND TrnEQPL.YESORNO = 'NO' AND MstGen.MstName = 'UNIT'" & Astr & " AND (TrnEQP.EndDt IS NULL OR TrnEQP.EndDt = '')" & _
        " ORDER BY TrnEQPL.AutoNo"
        cn1.Execute(sql)

        ' Issued quantity and value come from TrnSubIssueL, matched to the entry through MachineId
        ' = Series-DocNo. Only confirmed issues in this branch are counted.
        sql = "Insert Into TempDB.dbo.Rpt_InProcess_EQP(EntNo,EQPNM,RMINo,RMI,Unit,IssQty,IssAmt,Data,Remarks,Type)" & _
         "SELECT TrnEQP.EntNo, MstItm_1.ItemNmE AS EQPNM, MstItm.ItemNo AS RMINo, MstItm.ItemNmE AS RMIName," & _
         " MstGen.Name AS UNIT," & _
         "  SUM(TrnSubIssueL.Issue) AS IssQty, SUM(TrnSubIssueL.Issue * TrnSubIssueL.Rate) AS Amt, 'ISS' AS Data," & _
         " TrnEQP.Remarks, 'RMI' AS Type " & _
         " FROM TrnIssueL INNER JOIN" & _
         " TrnIssue ON TrnIssueL.EntNo = TrnIssue.EntNo INNER JOIN" & _
         " MstItm ON TrnIssueL.CdItem = MstItm.CdItem INNER JOIN" & _
                  " TrnEQP ON TrnIssue.MachineId = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) INNER JOIN" & _
                  " MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN" & _
                  " MstGen ON MstItm.PurchaseUnit = MstGen.MstID INNER JOIN" & _
         " TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo AND" & _
        " TrnIssueL.CdItem = TrnSubIssueL.CdItem" & _
         " WHERE MstGen.MstName = 'UNIT' AND TrnIssue.IsEditDel = 'C' AND TrnIssue.Branchno = '" & branchno.ToString & "' AND (TrnEQP.EndDt IS NULL OR TrnEQP.EndDt = '')"
        ' Astr is inserted before GROUP BY, so it must stay a pure AND condition.
        sql = sql & Astr & " GROUP BY TrnEQP.EntNo, MstItm_1.ItemNmE, MstItm.ItemNo, MstItm.ItemNmE," & _
              " MstGen.Name, TrnEQP.Remarks, TrnIssueL.AutoNo ORDER BY TrnIssueL.AutoNo"
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set ReqQty=0 where ReqQty is null "
        cn1.Execute(sql)

        ' This runs before the inward and PAK YES rows are added. It drops every item whose total
        ' required quantity is zero, such as items issued but never required, and does not touch
        ' the rows added later.
        sql = "delete from  TempDB.dbo.Rpt_InProcess_EQP where rmino in ( Select RMINo FROM TempDB.dbo.Rpt_InProcess_EQP group by RMINo having sum(reqqty)=0) "
        cn1.Execute(sql)

        ' With abc sized to indices 0 to 2, Length is 3 and this loop visits only index 1, the
        ' last real key.
        For I = 1 To abc.Length - 2
            sql = "Insert Into TempDB.dbo.Rpt_InProcess_EQP(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,InwQty,Data,Remarks,Type)" & _
               "SELECT TrnEQP.EntNo, MstItm.ItemNmE AS EQPNM, MstItm_1.ItemNo, MstItm_1.ItemNmE, TrnFGIInwardL.InwQty," & _
               " MstItm_2.ItemNo AS RMINO, MstItm_2.ItemNmE AS RMIName, MstGen.Name AS UNIT," & _
               " MstFGIL.Qty * TrnFGIInwardL.InwQty AS INWQTY, 'INW' AS Data, TrnEQP.Remarks, 'RMI' AS Type" & _
               " FROM TrnFGIInward INNER JOIN TrnFGIInwardL ON TrnFGIInward.Entno = TrnFGIInwardL.EntNo" & _
               " INNER JOIN TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem" & _
               " ON TrnFGIInward.EQPNo = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo))" & _
                " INNER JOIN MstItm MstItm_1 ON TrnFGIInwardL.CdItem = MstItm_1.CdItem" & _
                " INNER JOIN MstFGIL ON TrnFGIInwardL.CdItem = MstFGIL.FGICode" & _
                " INNER JOIN MstItm MstItm_2 ON MstFGIL.CdItem = MstItm_2.CdItem" & _
                " INNER JOIN MstGen ON MstItm_2.PurchaseUnit = MstGen.MstID" & _
                " WHERE TrnFGIInward.IsEditDel = 'C' and TrnFGIInward.EQPNo='" & abc(I).ToString & "' AND MstGen.MstName = 'UNIT'" & _
                 " AND (TrnEQP.EndDt IS NULL OR TrnEQP.EndDt = '') " & Astr & " ORDER BY TrnFGIInwardL.AutoNo"
            cn1.Execute(sql)
        Next I

        ' Packing lines marked YES count their own UQty as the required quantity, with no
        ' bill-of-material expansion.
        sql = "Insert Into TempDB.dbo.Rpt_InProcess_EQP(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,ReqQty,Data,Remarks,Type)" & _
        "SELECT TrnEQPL.EntNo, MstItm_1.ItemNmE AS EQPNM, TrnEQPL.PartNo, MstItm.ItemNmE," & _
        " TrnEQPL.UQty, MstItm.ItemNo AS RMINo, MstItm.ItemNmE AS RMI, MstGen.Name AS UNIT," & _
        " TrnEQPL.UQty AS RMIQTY, 'PAK' AS data, TrnEQP.Remarks, 'RMI' AS Type" & _
        " FROM TrnEQPL INNER JOIN" & _
        " MstItm ON TrnEQPL.ItemCode = MstItm.CdItem INNER JOIN TrnEQP ON TrnEQPL.EntNo = TrnEQP.EntNo INNER JOIN" & _
        " MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID" & _
        " WHERE TrnEQPL.Data = 'PAK'  AND TrnEQPL.YESORNO = 'YES' AND MstGen.MstName = 'UNIT' " & Astr & " AND (TrnEQP.EndDt IS NULL OR TrnEQP.EndDt = '') ORDER BY TrnEQPL.AutoNo"

        cn1.Execute(sql)

        ' These updates turn NULLs into zeros so the arithmetic below does not yield NULL for rows
        ' that lack one of the quantities.
        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set Remarks='.' where Remarks is null or remarks =''"
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set ReqQty=0 where ReqQty is null "
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set issqty=0 where issqty is null "
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set InwQty=0 where InwQty is null"
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set IssAmt=0 where IssAmt is null"
        cn1.Execute(sql)

        ' For example, ReqQty 12, IssQty 10 and InwQty 4 give InprocessQty 6 and PendingQty 2.
        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set InprocessQty=IssQty - InwQty,PendingQty=(ReqQty) - (IssQty)"
        cn1.Execute(sql)

        ' The issue value is spread at its average rate. IssAmt 250 over IssQty 10 is 25, so an
        ' in-process quantity of 6 gives InpAmt 150. The IssQty > 0 filter avoids dividing by
        ' zero.
        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set InpAmt=((IssAmt/IssQty) *InprocessQty) where IssQty > 0 "
        cn1.Execute(sql)

    End Sub

End Class
End Namespace
